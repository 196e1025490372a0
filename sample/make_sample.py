#!/usr/bin/env python3
"""Writes the binary files of sample/data: the U020 dictionary (NC, NA, NF, NR, NL, NV), U011NS70.USR in the
form the LSN-1 reset keeps, and the nine card files U020NB01-09.MKD in the record-manager stand-in's format
(stubs/btrieve/README.md). Layouts: shared/notes/README.md 2.1, 2.7, 2.8. Run from anywhere; rewrites its output."""
import os, struct, sys, datetime

DATA = os.path.join(os.path.dirname(os.path.abspath(__file__)), 'data')
SIG = b'70.USR  Univers '
T, S, F, D, C, B, L = 1, 2, 3, 4, 5, 7, 9   # text, Int16, Single, Double, categorical byte, byte, Int32
SIZE = {2: 2, 3: 4, 4: 8, 5: 1, 7: 1, 9: 4}
FMT = ['########', '###,###,###', '#######.##', '########', '###.###', '#####', '###']   # U020NR styles 1-7
NUM, MONEY, DEC, DATE, SHORT, BYTE = 1, 2, 3, 4, 6, 7   # SHORT, BYTE: a 2-byte / 1-byte integer's picture holds its range
# level segments (U020NL/NV): value = position in the list, so a byte field holds the value
LEVELS = [('NEIGHBORHOOD', ['NONE', 'DOWNTOWN', 'NORTH SIDE', 'RIVERVIEW']),
          ('LAND USE', ['NONE', 'RESIDENTIAL', 'COMMERCIAL', 'VACANT']),
          ('LAND CODE', ['NONE', 'HOMESITE', 'EXCESS', 'COMM SITE', 'WASTE']),
          ('STYLE', ['NONE', 'RANCH', 'TWO STORY', 'CAPE COD', 'SPLIT LEVEL', 'RAISED RANCH', 'BI-LEVEL', '1.5 STORY']),
          ('GRADE', ['NONE', 'LOW', 'FAIR', 'AVERAGE', 'GOOD', 'EXCELLENT']),
          ('SALE TYPE', ['NONE', 'VALID', 'FAMILY', 'FORECLOSURE']),
          ('OCCUPANCY', ['NONE', 'SINGLE FAM', 'TWO FAMILY', 'OFFICE', 'RETAIL', 'WAREHOUSE']),
          ('CONDITION', ['NONE', 'POOR', 'FAIR', 'AVERAGE', 'GOOD'])]
SEG = {n: i + 1 for i, (n, _) in enumerate(LEVELS)}


def card(name, *spec, upto=0):
    """spec: (item, name, type, size, format, segment) in item order; gaps are filled with one-byte spare items."""
    items, n = [], 0
    for it in spec:
        no, nm, ty = it[0], it[1], it[2]
        while n + 1 < no:
            n += 1
            items.append(('SPARE %03d' % n, B, 1, BYTE, ''))
        sz = it[3] if len(it) > 3 and it[3] else SIZE.get(ty, 0)
        items.append((nm, ty, sz, it[4] if len(it) > 4 else (SHORT if ty == S else BYTE if ty == B else NUM if ty != T else 0), it[5] if len(it) > 5 else ''))
        n = no
    while n < upto:
        n += 1
        items.append(('SPARE %03d' % n, B, 1, BYTE, ''))
    return name, items


def run(first, names, ty, size=0, fmt=None, seg=''):
    return [(first + i, nm, ty, size, fmt if fmt else (SHORT if ty == S else BYTE if ty == B else NUM if ty != T else 0), seg) for i, nm in enumerate(names)]


def nums(prefix, a, b):
    return ['%s%d' % (prefix, i) for i in range(a, b + 1)]


CARDS = [
    card('BASE', (1, 'PPN', 0, 3), (2, 'PARCEL_ID', T, 30), (3, 'OWNER_NAME', T, 30), (4, 'OWNER_NAME_2', T, 30),
         (5, 'MAILING_ADDRESS', T, 30), (6, 'MAILING_CITY', T, 20), (7, 'MAILING_STATE', T, 2), (8, 'MAILING_ZIP', T, 10),
         (9, 'PROPERTY_LOCATION', T, 30), (10, 'SORT_LOCATION', T, 30), (11, 'ACCOUNT_NUMBER', T, 10),
         (12, 'NEIGHBORHOOD', C, 1, NUM, 'NEIGHBORHOOD'), (13, 'LAND_USE', C, 1, NUM, 'LAND USE'), (14, 'ZONING', T, 6),
         (15, 'TOTAL_ACRES', F, 4, DEC), (16, 'LAND_VALUE', L, 4, MONEY), (17, 'BUILDING_VALUE', L, 4, MONEY),
         (18, 'TOTAL_VALUE', L, 4, MONEY), (19, 'PRIOR_VALUE', L, 4, MONEY), (20, 'PPN_2', L), (21, 'MAX_SUB_CARD', S),
         (22, 'MAX_LAND_CARD', S), (23, 'MAX_RES_CARD', S), (24, 'MAX_OBY_CARD', S), (25, 'MAX_CBLD_CARD', S),
         (26, 'MAP_LOT', T, 20), (27, 'LAST_UPDATE', D, 8, DATE), (28, 'MAP_ROUTE', T, 10), (29, 'STATE_CLASS', T, 4),
         (30, 'MAX_COBY_CARD', S), (31, 'MARKET_VALUE', L, 4, MONEY), (32, 'MRA_VALUE', L, 4, MONEY),
         (33, 'WEIGHTED_ESTIMATE', L, 4, MONEY), (34, 'PHOTO_INDEX', T, 4), (39, 'RES_AREAS', B),
         *run(104, ['CURRENT_LAND', 'CURRENT_BLDG', 'CURRENT_TOTAL', 'COST_LAND'], D, 8, MONEY), (117, 'LCI', T, 1),
         *run(123, ['MRA_ESTIMATE', 'WEIGHTED_EST', 'MARKET_ESTIMATE'], D, 8, MONEY), (155, 'ACRES', F, 4, DEC),
         *run(174, ['MARKET_LAND', 'MARKET_BLDG'], D, 8, MONEY)),
    card('LAND', (1, 'KEY', 0, 6), (2, 'LAND_TYPE', C, 1, NUM, 'LAND CODE'), (3, 'FRONTAGE', S), (4, 'DEPTH', S),
         (5, 'ACRES', F, 4, DEC), (6, 'UNIT_PRICE', F, 4, DEC), (7, 'LAND_VALUE', L, 4, MONEY),
         *run(33, nums('LAND_CODE_', 1, 6), C, 1, NUM, 'LAND CODE'), *run(69, nums('LAND_VALUE_', 1, 6), L, 4, MONEY),
         (75, 'PPN_2', L), (76, 'SERIES_CARD', S), (77, 'SEQUENCE_NUMBER', S)),
    card('RBLD', (1, 'KEY', 0, 6), (2, 'OCCUPANCY', C, 1, NUM, 'OCCUPANCY'), (3, 'YEAR_BUILT', S),
         (4, 'GRADE', C, 1, NUM, 'GRADE'), (5, 'STYLE', C, 1, NUM, 'STYLE'), (6, 'STORIES', F, 4, DEC), (7, 'BEDROOMS', B),
         (8, 'FULL_BATHS', B), (9, 'HALF_BATHS', B), (10, 'CONDITION', C, 1, NUM, 'CONDITION'), (20, 'BASEMENT', B),
         (22, 'ATTIC', B), (23, 'HEATING', B), (54, 'FINISHED_BSMT', B), (55, 'BSMT_AREA', F, 4, DEC),
         (64, 'GROUND_FLOOR_AREA', F, 4, DEC), (66, 'UPPER_AREA', F, 4, DEC), (71, 'RES_VALUE', L, 4, MONEY),
         *run(73, nums('VECTOR_', 1, 15), T, 20), *run(88, nums('ADDITION_', 1, 15), T, 20),
         *run(103, nums('AREA_', 0, 34), S), (138, 'TOTAL_LIVING_AREA', S), (178, 'TRUE_GFA', F, 4, DEC),
         (179, 'TRUE_TLA', F, 4, DEC), (187, 'PPN_2', L), (188, 'SERIES_CARD', S), *run(198, nums('AREA_', 35, 37), S)),
    card('ROBY', (1, 'KEY', 0, 6), *run(2, nums('OBY_CODE_', 1, 7), T, 2), *run(9, nums('OBY_QTY_', 1, 7), S),
         *run(86, nums('OBY_VALUE_', 1, 7), L, 4, MONEY), (93, 'PPN_2', L), (94, 'SERIES_CARD', S)),
    card('CBLD', (1, 'KEY', 0, 6), (2, 'OCCUPANCY', C, 1, NUM, 'OCCUPANCY'), (3, 'YEAR_BUILT', S),
         (4, 'GRADE', C, 1, NUM, 'GRADE'), (5, 'USE_CODE', T, 3), (6, 'STORIES', F, 4, DEC), (7, 'GROSS_AREA', L),
         (177, 'CBLD_VALUE', L, 4, MONEY), (178, 'PPN_2', L), (179, 'SERIES_CARD', S)),
    card('COBY', (1, 'KEY', 0, 6), *run(2, nums('COBY_CODE_', 1, 6), T, 2), *run(56, nums('COBY_VALUE_', 1, 6), L, 4, MONEY),
         *run(66, nums('AREA_CODE_', 1, 15), T, 8), *run(81, nums('AREA_TEXT_', 1, 15), T, 24),
         *run(96, nums('VECTOR_', 1, 15), T, 20), *run(117, nums('AREA_SIZE_', 1, 15), D, 8, DEC),
         (132, 'PPN_2', L), (133, 'SERIES_CARD', S)),
    card('SALE', (1, 'KEY', 0, 6), (2, 'PPN_2', L), (3, 'SERIES_CARD', S), (4, 'SALE_DATE', D, 8, DATE),
         (5, 'SALE_PRICE', L, 4, MONEY), (6, 'SALE_TYPE', C, 1, NUM, 'SALE TYPE'), (7, 'GRANTOR', T, 30),
         (8, 'GRANTEE', T, 30), (9, 'DEED_BOOK_PAGE', T, 12), (10, 'PRIOR_SALE_DATE', D, 8, DATE),
         (11, 'PRIOR_SALE_PRICE', L, 4, MONEY), (12, 'SALE_AMOUNT', D, 8, MONEY)),
    card('NOTE', (1, 'KEY', 0, 6), (2, 'PPN_2', L), (3, 'SERIES_CARD', S), (4, 'NOTE_1', T, 60), (5, 'NOTE_2', T, 60)),
    card('VALU', (1, 'KEY', 0, 6), *run(2, nums('COMP_PARCEL_ID_', 1, 5), T, 30),
         *run(7, nums('COMP_LOCATION_', 1, 5), T, 30), *run(12, nums('COMP_SALE_DATE_', 1, 5), D, 8, DATE),
         *run(17, nums('COMP_ADJ_SP_', 1, 5), D, 8, MONEY), *run(22, nums('COMP_TLA_', 1, 5), F, 4, DEC),
         *run(27, nums('COMP_STYLE_', 1, 5), C, 1, NUM, 'STYLE'), *run(32, nums('COMP_GRADE_', 1, 5), T, 15),
         *run(37, nums('COMP_YEAR_BUILT_', 1, 5), S), *run(42, nums('COMP_BEDROOMS_', 1, 5), B),
         *run(47, nums('COMP_FULL_BATHS_', 1, 5), B), *run(52, nums('COMP_ACRES_', 1, 5), F, 4, DEC),
         (57, 'COST_VALUE', L, 4, MONEY), (58, 'MRKT_VAL', L, 4, MONEY), (59, 'MRA_VAL', L, 4, MONEY),
         (60, 'WEIGHTED_ESTIMATE', L, 4, MONEY), *run(105, nums('COMP_HALF_BATHS_', 1, 5), B), (110, 'PPN_2', L),
         (111, 'SERIES_CARD', S)),
]
KEYS = [(1, 3, 0), (2, 30, 2), (3, 30, 3)]   # card-1 keys: item, length, attributes (1 duplicates, 2 modifiable)

# MunisUpd (009) reads fixed dictionary entries that the layout above gives other fields: card 1 items 4-12 (owner 2,
# owner 3, address 1, city, state, zip, deed book, deed page, deed date) and 156 (address 2), card 7 items 2-161 (ten
# sales and ten ownership slots), card 8 items 11-16 (notes 10-15). sample/munis/ holds this second layout: the same
# cards but these, with card 1's moved fields and card 7's PPN_2/SERIES_CARD at spare numbers (munis/SYSTEM.INI, which
# also has the [MUNIS] section MunisUpdForm reads).
_base = CARDS[0][1]
MUNIS_CARDS = list(CARDS)
MUNIS_CARDS[0] = card('BASE', (1, 'PPN', 0, 3), (2, 'PARCEL_ID', T, 30), (3, 'OWNER_NAME', T, 30), (4, 'OWNER_NAME_2', T, 30),
                      (5, 'OWNER_NAME_3', T, 30), (6, 'MAILING_ADDRESS', T, 30), (7, 'MAILING_CITY', T, 20),
                      (8, 'MAILING_STATE', T, 2), (9, 'MAILING_ZIP', T, 10), (10, 'DEED_BOOK', T, 8), (11, 'DEED_PAGE', T, 8),
                      (12, 'DEED_DATE', D, 8, DATE),
                      *[(no, nm, ty, sz, fmt, seg) for no, (nm, ty, sz, fmt, seg) in enumerate(_base, 1)
                        if 13 <= no < 156 and not nm.startswith('SPARE')],
                      (156, 'MAILING_ADDRESS_2', T, 30), (157, 'PROPERTY_LOCATION', T, 30), (158, 'SORT_LOCATION', T, 30),
                      (159, 'ACCOUNT_NUMBER', T, 30), (160, 'NEIGHBORHOOD', C, 1, NUM, 'NEIGHBORHOOD'),
                      *run(174, ['MARKET_LAND', 'MARKET_BLDG'], D, 8, MONEY))
MUNIS_CARDS[6] = card('SALE', (1, 'KEY', 0, 6), *run(2, nums('SALE_DATE_', 1, 10), D, 8, DATE),
                      *run(12, nums('SALE_TYPE_', 1, 10), C, 1, NUM, 'SALE TYPE'), *run(22, nums('SALE_PRICE_', 1, 10), D, 8, MONEY),
                      *run(32, nums('SALE_SOURCE_', 1, 10), C, 1), *run(42, nums('SALE_VALIDITY_', 1, 10), T, 2),
                      *run(52, nums('SALE_BOOK_PAGE_', 1, 10), T, 17), *run(102, nums('OWNER_1_', 1, 10), T, 40),
                      *run(112, nums('OWNER_2_', 1, 10), T, 40), *run(122, nums('SALE_ASSESSMENT_', 1, 10), D, 8, MONEY),
                      *run(142, nums('OWNER_DEED_DATE_', 1, 10), D, 8, DATE), *run(152, nums('OWNER_BOOK_PAGE_', 1, 10), T, 17),
                      (162, 'PPN_2', L), (163, 'SERIES_CARD', S))
MUNIS_CARDS[7] = card('NOTE', *[(no, nm, ty, sz) for no, (nm, ty, sz, fmt, seg) in enumerate(CARDS[7][1], 1)],
                      *run(11, nums('NOTE_', 10, 15), T, 60))



def layout(cards):
    """position of each item: fields follow one another from byte 1"""
    out = []
    for name, items in cards:
        pos, lay = 1, {}
        for i, (nm, ty, sz, fmt, seg) in enumerate(items):
            lay[nm] = (i + 1, ty, sz, pos)
            pos += sz
        out.append((name, lay, pos - 1))
    return out


LAYOUT = layout(CARDS)


def pad(s, n, fill=b'\0'):
    s = s.encode('cp1252') if isinstance(s, str) else s
    return s[:n] + fill * (n - len(s[:n]))


def write(name, data):
    with open(os.path.join(DATA, name), 'wb') as f:
        f.write(data)


def dictionary():
    today = datetime.date(2024, 7, 1)
    date3 = bytes([today.month, today.day, today.year - 1900])
    nc = bytearray(SIG + bytes(k[0] for k in KEYS).ljust(8, b'\0') + bytes(k[1] for k in KEYS).ljust(8, b'\0')
                   + bytes(k[2] for k in KEYS).ljust(8, b'\0') + bytes([len(CARDS)]) + bytes(7))
    na, nf, nl, nv = bytearray(SIG + bytes(112)), bytearray(SIG + bytes(17)), bytearray(b'70'), bytearray(b'70.USR  Univer')
    for name, lv in LEVELS:
        nl += struct.pack('<h', len(nv) // 14 + 1)
        for v, t in enumerate(lv):
            nv += struct.pack('<h', v) + pad(t, 12, b' ')
    nl += struct.pack('<h', len(nv) // 14 + 1)
    nv += struct.pack('<h', 0) + pad('Undefined', 12, b' ')
    rec = 2
    for c, (name, items) in enumerate(CARDS):
        lay, reclen = LAYOUT[c][1], LAYOUT[c][2]
        nc += struct.pack('<hB', reclen, len(items)) + date3 + date3 + struct.pack('<BH', len(items), 0) + pad(name, 4)
        for i, (nm, ty, sz, fmt, seg) in enumerate(items):
            na += struct.pack('<h', rec)
            lvl = len(LEVELS[SEG[seg] - 1][1]) if seg else 0
            nf += struct.pack('<hBBhhBBBBB', i + 1, ty, sz, lay[nm][3], SEG.get(seg, 0), lvl, fmt, 0, 0, 0) + pad(nm, 20)
            rec += 1
        na += bytes(2 * (256 - len(items)))
    nr = struct.pack('<h', len(FMT)) + bytes(30) + b''.join(pad(f, 32) for f in FMT)
    for n, d in (('NC', nc), ('NA', na), ('NF', nf), ('NR', nr), ('NL', nl), ('NV', nv)):
        write('U020%s70.USR' % n, bytes(d))


def syspar(last_ppn):
    """U011NS70.USR as the reset leaves it (notes 2.1), plus byte 61 (U020NF record length - 13) and the last PPN."""
    b = bytearray(600)
    b[0:8] = b'N.US.USR'
    b[40:44] = b'\x0fB?\x00'
    b[44:47] = last_ppn.to_bytes(3, 'big')
    b[49], b[54], b[60] = 255, 34, 20
    write('U011NS70.USR', bytes(b))


def selection():
    """U095NX70.USR (Selfil's selection tables, notes 2.9) with table 001: every parcel by key 1, cards 1, 2, 3, 6, 7."""
    e = bytearray(309)
    e[1:4] = b'001'
    e[4:44] = pad('ALL PARCELS', 40)
    e[44:46] = bytes([124 * 2, 7 * 32 + 1])          # 07/01/2024
    e[46:48] = struct.pack('<h', 1)                   # key 1 (PPN); low key 30 NULs, high key 30 x FF
    e[78:108] = b'\xff' * 30
    e[108:113] = bytes([1, 2, 3, 6, 7])
    e[113:118] = bytes([1] * 5)                       # set 1; card numbers 0 = all series
    e[306] = 1                                        # read/write
    write('U095NX70.USR', bytes([0]) + struct.pack('<h', 1) + b'240701000000' + bytes(294) + bytes(e))


def indexes():
    """The modules' table indexes (TableIndex files), empty: a header record of NULs, as long as one record."""
    for name, reclen in (('U111NX', 46), ('U121NX', 46), ('U133NX', 82), ('U139NX', 46), ('U155NX', 420),
                         ('U811NX', 46), ('U812NX', 46)):
        write(name + '70.USR', bytes(reclen))


def ymd(s):
    return float(s.replace('-', ''))


def record(c, ppn, series, **vals):
    name, lay, reclen = LAYOUT[c - 1]
    r = bytearray(reclen)
    key = ppn.to_bytes(3, 'big') if c == 1 else bytes([1]) + ppn.to_bytes(3, 'big') + bytes([series, c])
    r[0:len(key)] = key
    vals.setdefault('PPN_2', ppn)
    if c > 1:
        vals.setdefault('SERIES_CARD', series)
    for nm, v in vals.items():
        if nm not in lay:       # a field the other layout (MUNIS_CARDS) lacks
            continue
        no, ty, sz, pos = lay[nm]
        if ty == T:
            b = pad(v, sz)
        elif ty == F:
            b = struct.pack('<f', v)
        elif ty == D:
            b = struct.pack('<d', ymd(v) if isinstance(v, str) else v)
        elif ty == L:
            b = struct.pack('<i', v)
        elif ty == S:
            b = struct.pack('<h', v)
        else:
            b = bytes([v])
        r[pos - 1:pos - 1 + sz] = b
    return bytes(r)


def cardfile(c, recs):
    name, lay, reclen = LAYOUT[c - 1]
    if c == 1:
        segs = [(lay[CARDS[0][1][k[0] - 1][0]][3], k[1], k[2]) for k in KEYS]
    else:
        segs = [(1, 6, 0)]
    head = 'W3BTRV7 %d 2048 %d\n' % (reclen, len(segs)) + ''.join('%d %d %d\n' % s for s in segs)
    write('U020NB%02d.MKD' % c, head.encode() + b''.join(b'\1' + r for r in recs))


# The parcels: (PPN, parcel ID, LCI, owner, location, neighbourhood, acres, land, building, sale date, price, series)
PARCELS = [
    (1, '0101-001', 'R', 'SMITH JOHN & MARY', '12 MAIN ST', 1, 0.25, 42000, 168000, '2023-05-15', 245000, 1),
    (2, '0101-002', 'R', 'JONES ROBERT', '14 MAIN ST', 1, 0.80, 55000, 231000, '2021-08-02', 262000, 2),
    (3, '0102-005', 'R', 'GARCIA MARIA', '7 OAK AVE', 2, 0.33, 38000, 141000, '2024-02-01', 189500, 1),
    (4, '0201-010', 'C', 'MAIN STREET RETAIL LLC', '100 MAIN ST', 1, 0.50, 120000, 910000, '2022-09-30', 1250000, 1),
    (5, '0201-011', 'C', 'RIVERSIDE OFFICE PARTNERS', '5 RIVER RD', 3, 1.75, 210000, 1650000, '2020-03-12', 1800000, 2),
    (6, '0102-006', 'R', 'BROWN DAVID', '9 OAK AVE', 2, 0.30, 36000, 152000, '2023-11-20', 212000, 1),
    (7, '0101-003', 'R', 'WILSON SUSAN', '16 MAIN ST', 1, 0.22, 40000, 118000, '', 0, 1),
    (8, '0202-003', 'C', 'SMITH JOHN & MARY', '210 MAIN ST', 3, 2.10, 95000, 480000, '2024-06-10', 640000, 1),
]
HOUSE = ['A0CU28R40D28L40F', 'A1U28CU12R16D12L16F']   # main area 40 x 28, attached garage 16 x 12 on its top side
SHOP = ['A0CU60R80D60L80F', 'A1R80CU20R30D20L30F']


def cards():
    recs = {c: [] for c in range(1, 10)}
    for ppn, pid, lci, owner, loc, nbhd, acres, land, bldg, sdate, price, nser in PARCELS:
        res = lci == 'R'
        street = loc.split(' ', 1)[1]
        recs[1].append(record(1, ppn, 1, PARCEL_ID=pid, OWNER_NAME=owner, MAILING_ADDRESS=loc, MAILING_CITY='CENTERVILLE',
                              MAILING_STATE='ST', MAILING_ZIP='12345', PROPERTY_LOCATION=loc,
                              SORT_LOCATION='%s %05d' % (street, int(loc.split()[0])), ACCOUNT_NUMBER='%06d' % (1000 + ppn),
                              NEIGHBORHOOD=nbhd, LAND_USE=1 if res else 2, ZONING='R-1' if res else 'C-2',
                              TOTAL_ACRES=acres, LAND_VALUE=land, BUILDING_VALUE=bldg, TOTAL_VALUE=land + bldg,
                              PRIOR_VALUE=(land + bldg) * 9 // 10, MAX_SUB_CARD=nser, MAX_LAND_CARD=nser,
                              MAX_RES_CARD=nser if res else 0, MAX_OBY_CARD=nser if res else 0,
                              MAX_CBLD_CARD=0 if res else nser, MAX_COBY_CARD=0 if res else nser,
                              MAP_LOT=pid.replace('-', '-00-'), LAST_UPDATE='2024-07-01', MAP_ROUTE='R%s' % pid[:2],
                              STATE_CLASS='100' if res else '300', RES_AREAS=2 if res else 0, LCI=lci, CURRENT_LAND=float(land),
                              CURRENT_BLDG=float(bldg), CURRENT_TOTAL=float(land + bldg), COST_LAND=float(land), ACRES=acres,
                              DEED_BOOK=str(400 + ppn) if price else '', DEED_PAGE=str(10 * ppn) if price else '',
                              DEED_DATE=sdate or 0.0))
        for s in range(1, nser + 1):
            share = land // nser
            recs[2].append(record(2, ppn, s, LAND_TYPE=1 if res else 3, FRONTAGE=80, DEPTH=int(acres * 43560 / 80 / nser),
                                  ACRES=acres / nser, UNIT_PRICE=share / (acres / nser), LAND_VALUE=share,
                                  LAND_CODE_1=1 if res else 3, LAND_VALUE_1=share, SEQUENCE_NUMBER=s))
            bv = bldg // nser
            if res:
                recs[3].append(record(3, ppn, s, OCCUPANCY=1, YEAR_BUILT=1950 + 7 * ppn + s, GRADE=3 + (ppn % 2),
                                      STYLE=[1, 2, 3][(ppn + s) % 3], STORIES=[1.0, 2.0, 1.5][(ppn + s) % 3],
                                      BEDROOMS=3, FULL_BATHS=1 + s % 2, HALF_BATHS=1, CONDITION=3, BASEMENT=1,
                                      GROUND_FLOOR_AREA=1120.0, RES_VALUE=bv - 12000, VECTOR_1=HOUSE[0], VECTOR_2=HOUSE[1],
                                      ADDITION_1='  10    ', ADDITION_2='  31    ', AREA_0=1120, AREA_1=192,
                                      TOTAL_LIVING_AREA=1120))
                recs[4].append(record(4, ppn, s, OBY_CODE_1='GA', OBY_QTY_1=1, OBY_VALUE_1=12000))
            else:
                recs[5].append(record(5, ppn, s, OCCUPANCY=[4, 3, 5][ppn % 3], YEAR_BUILT=1970 + ppn + s, GRADE=4,
                                      USE_CODE=['300', '310', '320'][ppn % 3], STORIES=1.0, GROSS_AREA=4800,
                                      CBLD_VALUE=bv - 30000))
                recs[6].append(record(6, ppn, s, COBY_CODE_1='PV', COBY_VALUE_1=30000, AREA_CODE_1='10', AREA_CODE_2='CN',
                                      AREA_TEXT_1='MAIN FLOOR', AREA_TEXT_2='CANOPY', VECTOR_1=SHOP[0],
                                      VECTOR_2=SHOP[1], AREA_SIZE_1=4800.0, AREA_SIZE_2=600.0))
        recs[7].append(record(7, ppn, 1, SALE_DATE=sdate or 0.0, SALE_PRICE=price, SALE_AMOUNT=float(price or 0), SALE_TYPE=1 if price else 0,
                              GRANTOR='ESTATE OF %s' % owner.split()[0] if price else '', GRANTEE=owner if price else '',
                              DEED_BOOK_PAGE='B%d/P%d' % (400 + ppn, 10 * ppn) if price else '', SALE_DATE_1=sdate or 0.0,
                              SALE_PRICE_1=float(price or 0), SALE_SOURCE_1=1 if price else 0,
                              SALE_BOOK_PAGE_1='%d/%d' % (400 + ppn, 10 * ppn) if price else ''))
        recs[8].append(record(8, ppn, 1, NOTE_1='SAMPLE PARCEL %d' % ppn))
        recs[9].append(record(9, ppn, 1, COST_VALUE=land + bldg, MRKT_VAL=price or land + bldg))
    for c in range(1, 10):
        cardfile(c, recs[c])


def valuation():
    """Value procedure 001 (U203NX70.USR, U203N001: 64-byte lines ended by 0xFE) and the value table it includes,
    001 (U202NX70.USR entry, 78-byte records; U202N001.USR header, U202N001 cells, Net202's layout): LAND_VALUE = TOTAL_ACRES x the rate of the LAND_USE,
    and a print line per parcel."""
    date2 = bytes([124 * 2, 7 * 32 + 1])
    write('U203NX70.USR', bytes([0]) + struct.pack('<h', 1) + bytes(43) + bytes([0]) + b'001' + pad('Land value by land use', 40) + date2)
    # Storage, card and literal arguments are 4-character fields, as Net203 checks them and Net200 reads them: a prefix
    # (blank: storage slot, @: indirect, C: card indirect, 1-9: card item, a: literal) and 3 digits.
    lines = ['! LAND VALUE = TOTAL ACRES X THE RATE OF THE LAND USE (TABLE 001)', '( 001', 'L 010', 'g 090',
             't 001  003 1013 a001 a001 010', 'A  002 1015 *  003', 'A 1016  002 + a000', 'P 1002 12 256', 'P 1016 00 002',
             'P 1002 00 258 >S01', 'T 010', 'L 090', 'Q']
    write('U203N001', bytes([len(lines) + 1]) + bytes(63) + b''.join(pad((l[:63] + '\xfe').encode('cp1252'), 64, b' ') for l in lines))
    head = bytes([3, 1, 2, 1]) + pad('LANDUSE', 8) + bytes([1, 1, 2, 0]) + pad('RATE', 8) + bytes([4, 1, 1, 2]) + bytes(18 + 2)
    head += pad('PER ACRE', 12) + bytes(108) + b''.join(struct.pack('<h', v) + bytes(22) for v in (1, 2, 3, 1))
    write('U202NX70.USR', bytes([0]) + struct.pack('<h', 1) + bytes(75) + bytes([0]) + b'001' + pad('Land rate per acre by land use', 40) + date2 + bytes(32))
    write('U202N001.USR', head)
    write('U202N001', struct.pack('<3f', 100000.0, 250000.0, 5000.0))


def market():
    """Market extract format 001 (U232NX70.USR, U232N001; Net232 writes its extract of the selected parcels to
    DATA\\mdsada.dat, which Net243 hands to masp76): parcel ID as text 1-30, then the numbers sale price, sale date,
    total acres, total value and total living area."""
    date2 = bytes([124 * 2, 7 * 32 + 1])
    write('U232NX70.USR', bytes([0]) + struct.pack('<h', 1) + bytes(43) + bytes([0]) + b'001' + pad('MARKET VALUATION', 40) + date2)
    recs = [(1, 2, 'PARCEL_ID', b'T', 1, 30, 1), (7, 5, 'SALE_PRICE', b'N', 0, 4, 1), (7, 4, 'SALE_DATE', b'N', 0, 4, 2),
            (1, 15, 'TOTAL_ACRES', b'N', 0, 4, 3), (1, 18, 'TOTAL_VALUE', b'N', 0, 4, 4), (3, 138, 'TOTAL_LIVING_AREA', b'N', 0, 4, 5)]
    write('U232N001', pad(SIG.replace(b'70', b'76'), 32) + b''.join(bytes([c, i]) + pad(n, 20) + t + bytes([f]) +
                                                               struct.pack('<hh', sz, ps) + bytes(4) for c, i, n, t, f, sz, ps in recs))


def comparables():
    """Comparable sales table 001 (U241NX70.USR, U241N001.USR: 48-byte records, Net241's editor layout): header,
    run parameters in record 4 (parcel id 1/2, sale price 7/5, MRA 1/32, neighbourhood 1/12; screen format 1,
    4 comparables, distance 999, lambda 2), lines 1-3 YEAR_BUILT, GROUND_FLOOR_AREA, TOTAL_ACRES and a remark line 4
    (records 5-17, field by field), the remark in record 18. Generate makes its sales set U241N001.DAT/.NDX."""
    date2 = bytes([124 * 2, 7 * 32 + 1])
    write('U241NX70.USR', bytes([0]) + struct.pack('<h', 1) + bytes(43) + bytes([0]) + b'001' + pad('Residential comparables', 40) + date2)
    recs = [pad(b'70.USR\0\0  UNIVERS -- (c) 1986 --', 48, b' '), bytes(48), bytes(48)]
    recs.append(pad(bytes([1, 7, 1, 1, 0, 0, 2, 5, 32, 12, 0, 0, 0, 4]) + struct.pack('<h', 999) + bytes(7) + b'  2', 48))
    lines = [(3, 3, 1.0, 0.0, 1, 1, 0), (3, 64, 2.5, 35.0, 1, 1, 1), (1, 15, 1.0, 0.0, 0, 1, 0), (254, 18, 0.0, 0.0, 0, 0, 0)]
    field = lambda k: pad(bytes(l[k] for l in lines), 48)
    singles = lambda k: [pad(b''.join(struct.pack('<f', l[k]) for l in lines), 48)] + [bytes(48)] * 3
    recs += [field(0), field(1)] + singles(2) + singles(3) + [field(4), field(5), field(6)]
    recs.append(pad('Residential sales 2020-2024', 48, b' '))
    write('U241N001.USR', b''.join(recs))


def salesratio():
    """Sales ratio table 001 (U471NX70.USR, U471N001, U471T001: Net471's layouts as its editors write them): the
    lines parcel id, assessed value CURRENT_TOTAL, sale price SALE_AMOUNT and the sales ratio column (card 51),
    broken on NEIGHBORHOOD at 1, 2, 3. Run opens the runtime Net472 on it."""
    date2 = bytes([124 * 2, 7 * 32 + 1])
    write('U471NX70.USR', bytes([0]) + struct.pack('<h', 1) + bytes(43) + bytes([0]) + b'001' + pad('Sales ratios by neighborhood', 40, b' ') + date2)
    lines = [(1, 2, 'PARCEL ID', 'LEFT JUSTIFIED', 20), (1, 106, 'ASSESSED VALUE', '###,###,##0', 11),
             (7, 12, 'SALE PRICE', '###,###,##0', 11), (51, 1, 'SALES RATIO', '####.##', 7)]
    recs, pos = [pad(b'70.USR\0\0  UNIVERS -- (c) 1986 --', 48, b' ')], 1
    for c, i, n, f, sz in lines:
        recs.append(bytes([c, i]) + pad(n, 20, b' ') + pad(f, 21, b' ') + struct.pack('<hh', sz, pos) + bytes(1))
        pos += sz + 1
    write('U471N001', b''.join(recs))
    write('U471T001', b'01012' + b''.join(pad(v, 30, b' ') for v in '123') + bytes(8 * 30) + pad('NO', 30, b' '))


if __name__ == '__main__':
    if sys.argv[1:] == ['--list']:      # the dictionary: card, item, name, type, size, position
        for c, (name, lay, reclen) in enumerate(LAYOUT):
            print('\n'.join('%d %s %3d %-20s type %d size %3d pos %4d' % (c + 1, name, *((v[0], k) + v[1:]))
                            for k, v in lay.items() if not k.startswith('SPARE')))
        sys.exit()
    os.makedirs(DATA, exist_ok=True)
    dictionary()
    syspar(len(PARCELS))
    selection()
    indexes()
    cards()
    valuation()
    market()
    comparables()
    salesratio()
    # sample/munis: the dictionary and the cards 1, 7, 8 in MunisUpd's layout, and SYSTEM.INI naming its items
    CARDS, LAYOUT, DATA = MUNIS_CARDS, layout(MUNIS_CARDS), os.path.join(os.path.dirname(DATA), 'munis')
    os.makedirs(DATA, exist_ok=True)
    dictionary()
    cards()
    for f in ['U020NB%02d.MKD' % c for c in (2, 3, 4, 5, 6, 9)] + ['U020N%s70.USR' % n for n in ('R', 'L', 'V')]:
        os.remove(os.path.join(DATA, f))     # as in data/
    ini = open(os.path.join(os.path.dirname(DATA), 'exe', 'SYSTEM.INI'), newline='').read()
    for sec, old, new in (('CARD_1', 'ACCOUNT_NUMBER=11', 'ACCOUNT_NUMBER=159'), ('CARD_1', 'PROPERTY_LOCATION=9', 'PROPERTY_LOCATION=157'),
                          ('CARD_1', 'SORT_PROPERTY_LOCATION=10', 'SORT_PROPERTY_LOCATION=158'),
                          ('CARD_7', 'PPN_2=2\r\nSERIES_CARD=3', 'PPN_2=162\r\nSERIES_CARD=163')):
        head = '[%s]\r\n' % sec
        i = ini.index(head)
        j = ini.index(old, i)
        ini = ini[:j] + new + ini[j + len(old):]
    with open(os.path.join(DATA, 'SYSTEM.INI'), 'w', newline='') as f:
        f.write(ini + '\r\n[MUNIS]\r\nSERVER_NAME=MUNIS\r\n')     # records of 500 columns and LF
