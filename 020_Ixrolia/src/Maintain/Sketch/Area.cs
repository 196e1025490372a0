using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Collections.Generic;
using System.Xml;

namespace Ixrolia.Maintain.Sketch {
	/// <summary>
	/// An Area is included in a BasicSketchImage, it contains a vector and code, optional closure XML data, and entities
	/// </summary>
	internal class Area : System.IComparable {

		// Public Properties

		public List<AreaEntity> AreaEntities {
			get {
				return entities;
			}
		}

		public List<Handle> Handles {
			get {
				// The handle list is built once on first use and cached; entities added or removed
				// afterwards are not reflected here.
				if (handles == null) {
					handles = new List<Handle>();
					foreach (AreaEntity ae in entities) {
						handles.AddRange(ae.Handles);
					}
				}
				return handles;
			}
		}
		
		public Color FillColor {
			get {
				return fillColor;
			}
			set {
				// The alpha is always forced to ALPHA_VALUE, so any alpha in the assigned colour
				// is discarded.
				fillColor = Color.FromArgb(ALPHA_VALUE, value);
			}
		}
		
		/// <summary>
		/// True if the Area has a proper vector made up of entities 
		/// </summary>
		public bool HasValidVector {
			get {
				return (IsMark || entities.Count > 0);
			}
		}

		public string AreaCode {
			get {
				string areaCode = LowerCode;
				// Codes are joined with "/" only between non-empty parts, e.g. LowerCode "10",
				// FirstCode "" and SecondCode "2" gives "10/2".
				areaCode += (areaCode != "" && FirstCode != "") ? "/" + FirstCode : FirstCode;
				areaCode += (areaCode != "" && SecondCode != "") ? "/" + SecondCode : SecondCode;
				areaCode += (areaCode != "" && ThirdCode != "") ? "/" + ThirdCode : ThirdCode;
				return areaCode;
			}
		}

		public bool IsClockwise {
			get {
				// Fewer than three entities cannot define a turn direction, so clockwise is
				// assumed.
				if (entities.Count < 3) {
					// Could be any direction...
					return true;
				}

				double crossProduct = 0;
				int numLeftTurns = 0;
				int numRightTurns = 0;

				// For each of the points in the polygon, calculate the cross product
				List<PointF> points = new List<PointF>();
				// The list is last start, first start, then every end point; the loop stops two
				// short of the end, so the final end point (equal to the first start on a closed
				// area) is never used as a middle vertex.
				points.Add(entities[entities.Count - 1].StartPoint);
				points.Add(entities[0].StartPoint);
				foreach (AreaEntity ae in entities) {
					points.Add(ae.EndPoint);
				}
				for (int current = 1; current < points.Count - 2; current++) {
					PointF tmp = points[current];
					crossProduct = (tmp.X - points[current - 1].X) * (points[current + 1].Y - points[current].Y) - (points[current].Y - points[current - 1].Y) * (points[current + 1].X - points[current].X);
					if (crossProduct >= 0) {
						numLeftTurns++;
					} else {
						// A positive cross product is counted as a left turn; the result is a
						// majority vote over turns, not a signed area, so a shape with many small
						// opposite turns can be misjudged.
						numRightTurns++;
					}
				}
				return (numLeftTurns >= numRightTurns);
			}
		}

		public string ErrorMessage {
			get {
				return errMsg;
			}
			protected set {
				errMsg = value;
				// Error messages are because of vector problems. Therefore, there
				// should not be any entities
				if (value != "") {
					entities.Clear();
				}
			}
		}

		// Internal Variables
		protected List<AreaEntity> entities = new List<AreaEntity>();
		protected List<Handle> handles;

		protected Color fillColor = Color.FromArgb(ALPHA_VALUE, Color.AliceBlue);			//default fill color (if no multiple table found)
		public string VectorCode = "";	// The CLT representation of the vector (as defined by the CLT language)
		public int Lline = -1;			// The valuated line where the area lives (Image 101) or the ADDN Uid for this area (Image 102) (or VID 104)
		public string Table = "";		// The CLT table to which this Area belongs (Images 101 and 102) (or VID 104)
		public string LowerCode = "";	// Clt code to the left of "/"
		public string FirstCode = "";	// Clt code to the right of "/", before the second "/"
		public string SecondCode = "";	// Clt code after the second "/", before the third "/"
		public string ThirdCode = "";	// Clt code after the third "/"
		public double Stories;
		public string Extwall = "";
		public string Bsmt = "";
		public string Attic = "";
		public string Sect = "";
		public string Qualtype = "";
		
		// The following fields only exist if appended from DB
		public string MsSect = "";
		public string Occupancy = "";		 
		public string MsClass = "";
		public string MsRank = "";
		public string Splevel = "";

		public string Occupancy1 = "";
		public string MsClass1 = "";
		public string MsRank1 = "";
		public string Splevel1 = "";

		public int DbSurfaceArea = -1;
		public int DbPerimeter = -1;

		// Mark areas are a single point rather than an outline
		public bool IsMark;
		public PointF MarkPoint;
		public RectangleF MarkScaledRect;
		
		private string errMsg = "";				// If area doesn't have a valid xml file or vector, it won't be created but instead an error message will be saved (Image 101, Images 102 and VID 104 really don't support user created Areas)

		public static readonly int ALPHA_VALUE = 80;

		public Area() {
		}

		/// <summary>
		/// Creates an area from CLT formatted xml of the following type (as example):
		///		<PARAMETERS>
		///			<VECTOR>vector</VECTOR>
		///			<LLINE>value</LLINE>
		///			<TBLE>ADRM</TBLE>
		///			<LOWER>10</LOWER>
		///			<FIRST>10.</FIRST>
		///		</PARAMETERS>
		/// </summary>
		/// <param name="areaXml">The CLT xml which defines this area</param>
		public void CreateAreaFromXml(string areaXml) {
			XmlDocument xdoc = new XmlDocument();

			// LoadXml throws on malformed input; nothing here catches it, so the caller sees the
			// exception.
			xdoc.LoadXml(areaXml);

			XmlNode vector = xdoc.SelectSingleNode("//VECTOR");
			if (vector != null && vector.InnerText != "") {
				// The vector is parsed before the other fields, so a parse error message is set
				// even when the remaining fields load normally.
				CreateAreaFromVector(vector.InnerText);
			}

			vector = xdoc.SelectSingleNode("//LLINE");
			if (vector != null && vector.InnerText != "") {
				// Convert.ToInt32 throws on non-numeric text; only an empty element is skipped.
				Lline = Convert.ToInt32(vector.InnerText);
			}

			vector = xdoc.SelectSingleNode("//TBLE");
			if (vector != null) {
				Table = vector.InnerText;
			}

			vector = xdoc.SelectSingleNode("//LOWER");
			if (vector != null) {
				LowerCode = vector.InnerText;
			}
			vector = xdoc.SelectSingleNode("//FIRST");
			if (vector != null) {
				FirstCode = vector.InnerText;
			}
			vector = xdoc.SelectSingleNode("//SECOND");
			if (vector != null) {
				SecondCode = vector.InnerText;
			}
			vector = xdoc.SelectSingleNode("//THIRD");
			if (vector != null) {
				ThirdCode = vector.InnerText;
			}

			vector = xdoc.SelectSingleNode("//STORIES");
			if (vector != null && vector.InnerText != "") {
				Stories = Convert.ToDouble(vector.InnerText);
			}



			vector = xdoc.SelectSingleNode("//EXTWALL");
			if (vector != null) {
				Extwall = vector.InnerText;
			}

			vector = xdoc.SelectSingleNode("//BSMT");
			if (vector != null) {
				Bsmt = vector.InnerText;
			}

			vector = xdoc.SelectSingleNode("//ATTIC");
			if (vector != null) {
				Attic = vector.InnerText;
			}
			vector = xdoc.SelectSingleNode("//SECT");
			if (vector != null) {
				Sect = vector.InnerText;
			}

			vector = xdoc.SelectSingleNode("//QUALTYPE");
			if (vector != null) {
				Qualtype = vector.InnerText;
			}

			// Information about appended areas
			vector = xdoc.SelectSingleNode("//MSSECT");
			if (vector != null) {
				MsSect = vector.InnerText;
			}
			vector = xdoc.SelectSingleNode("//OCCUPANCY");
			if (vector != null) {
				Occupancy = vector.InnerText;
			}
			vector = xdoc.SelectSingleNode("//MSCLASS");
			if (vector != null) {
				MsClass = vector.InnerText;
			}
			vector = xdoc.SelectSingleNode("//MSRANK");
			if (vector != null) {
				MsRank = vector.InnerText;
			}
			vector = xdoc.SelectSingleNode("//SPLEVEL");
			if (vector != null) {
				Splevel = vector.InnerText;
			}

			// Makesafe information (in Image 101 it's a Miscimp text box on pages 4-6, and in Image102 it's an image on page 11)
			vector = xdoc.SelectSingleNode("//OCCUPANCY1");
			if (vector != null) {
				Occupancy1 = vector.InnerText;
			}
			vector = xdoc.SelectSingleNode("//MSCLASS1");
			if (vector != null) {
				MsClass1 = vector.InnerText;
			}
			vector = xdoc.SelectSingleNode("//MSRANK1");
			if (vector != null) {
				MsRank1 = vector.InnerText;
			}
			vector = xdoc.SelectSingleNode("//SPLEVEL1");
			if (vector != null) {
				Splevel1 = vector.InnerText;
			}

			vector = xdoc.SelectSingleNode("//DBAREA");
			if (vector != null && vector.InnerText != "") {
				DbSurfaceArea = Convert.ToInt32(vector.InnerText);
			}
			vector = xdoc.SelectSingleNode("//DBPERIM");
			if (vector != null && vector.InnerText != "") {
				DbPerimeter = Convert.ToInt32(vector.InnerText);
			}
		}

		/// <summary>
		/// Builds an area from a CLT vector, by populating entities of type Bow and Line (See Bow.cs and AreaEntity.cs)
		/// </summary>
		/// <param name="cltVector">The vector generated by CLT</param>
		public void CreateAreaFromVector(string cltVector) {
			float x = 0;
			float y = 0;
			entities.Clear();
			ErrorMessage = "";
			
			// ToUpper runs before the null test below, so a null vector throws here rather than
			// returning quietly.
			cltVector = cltVector.ToUpper();

			// A vector ending in "N" or "NV" is treated as a known bad record: it returns with no
			// entities and no error message.
			if (cltVector == null || cltVector == "" || cltVector[cltVector.Length - 1] == 'N' || cltVector.EndsWith("NV")) {
				// This is a bad area, but it's not due to a problem the user is causing,
				// it's just a problem that's inherent in the file
				return;
			}

			// Break the cltVector into the initial point, and the rest
			string[] points = cltVector.Split(new char[] { 'C' });
			if (points.Length > 2) {
				ErrorMessage = "Invalid vector (" + cltVector + "): contains multiple starting positions.";
				return;
			} else if (points.Length <= 1) {
				ErrorMessage = "Invalid vector (" + cltVector + "): does not contain a starting position.";
				return;
			} else if (points[1] == "" || points[1] == "N" || points[1] == "NV") {
				// This is a bad area, but it's not due to a problem the user is causing,
				// it's just a problem that's inherent in the file
				return;
			}
			try {
				// Break the first point into it's constituents (this only exists because people thought
				// they could start a vector at another point on the (0,0) axis, really this means the first 
				// points in the prolog are just start points and you need them to get to the correct starting point
				// These properties deal with how long each piece of string is, rather than the type of piece
				// of string - e.g. D, U, R...
				List<string> tempOrigin = SplitCltVector(points[0]);

				// Break the rest of the string into it's constituents
				List<string> tempVector = SplitCltVector(points[1]);

				// A null list means SplitCltVector found an invalid character and has already set
				// ErrorMessage.
				if (tempOrigin == null || tempVector == null) {
					return;
				}

				// Calculate the initial point exactly
				for (int i = 0; i < tempOrigin.Count; i++) {
					// Calculate the direction to move
					try {
						// Each token is a letter run followed by its number, so the switch reads
						// the last letter and then consumes the next token as the distance.
						switch (tempOrigin[i][tempOrigin[i].Length - 1]) {
							case 'U':
								y -= Convert.ToSingle(tempOrigin[++i]);
								break;
							case 'D':
								y += Convert.ToSingle(tempOrigin[++i]);
								break;
							case 'R':
								x += Convert.ToSingle(tempOrigin[++i]);
								break;
							case 'L':
								x -= Convert.ToSingle(tempOrigin[++i]);
								break;
							case 'A':
								// An "A" token in the prolog is stored as VectorCode and is what
								// CompareTo uses to order areas sharing a table and Lline.
								VectorCode = "A" + tempOrigin[++i];
								break;
							default:
								// We don't actually want to break the area just for something that isn't a direction...
								break;
						}
					} catch (FormatException) {
						ErrorMessage = "Invalid vector (" + cltVector + "): expected a distance value, found '" + tempOrigin[i] + "'.";
						return;
					}
				}

				// Now create start point with the real starting point
				PointF start = new PointF(x, y);

				// Predefine these variables for the loop, so that we're not declaring them ad nauseum in each iteration
				PointF end, ctrlPoint;
				string value, direction;
				bool isBowEntity = false;
				bool isAngle = false;

				for (int i = 0; i < tempVector.Count; i++) {
					// Initialize the value variables for each part of the iteration
					value = tempVector[i].Substring(0, 1);

					// A mark is a single point: parsing stops here and the start point becomes the
					// mark.
					if (value == "M") {
						IsMark = true;
						MarkPoint = start;
						break;
					}

					if (value == "F") {
						// Close the area
						CloseArea();
						break;
					}

					if (value == "X") {
						// Previous value (since we're closing the area without moving anywhere)
						direction = tempVector[i - 2].Substring(0, 1);

						float xDistanceTemp = 0;
						if (tempVector.Count > i + 1) {
							try {
								xDistanceTemp = Convert.ToSingle(tempVector[++i]);
							} catch (FormatException) {
								ErrorMessage = "Invalid vector (" + cltVector + "): expected a distance value, found '" + tempVector[i] + "'.";
								return;
							}
						}

						// A missing or zero distance after X is rejected, because the closing move
						// must go somewhere.
						if (xDistanceTemp == 0) {
							ErrorMessage = "Invalid vector (" + cltVector + "): zero distance found after 'X'.";
							return;
						}

						switch (direction) {
							case "D":
								x -= xDistanceTemp;
								break;
							case "U":
								x += xDistanceTemp;
								break;
							case "L":
								y -= xDistanceTemp;
								break;
							case "R":
								y += xDistanceTemp;
								break;
							default:
								ErrorMessage = "Invalid vector (" + cltVector + "): expected a direction (U/D/L/R), found '" + direction + "'.";
								return;
						}

						// End points are truncated to whole units, while x and y keep their
						// fractions, so error from fractional distances does not build up.
						end = new PointF((int) x, (int) y);

						// Line entity
						LineEntity line = new LineEntity(start, end);
						entities.Add(line);

						CloseArea();
						break;
					}



					// B marks a bow (arc); BV is an angled bow that also takes a second move like
					// V.
					if (value == "B") {	// BA needs 2 extra parameters for distance
						direction = tempVector[i].Substring(1);
						isBowEntity = true;
						if (tempVector[i].Substring(0, 2).ToUpper() == "BV") {	// Angled bow
							direction = tempVector[i].Substring(2);
							isAngle = true;
						}

					} else if (value == "V") {	// Variable
						direction = tempVector[i].Substring(1);
						isAngle = true;

					} else if (value == "L" || value == "R" || value == "U" || value == "D") {
						direction = tempVector[i].Substring(0, 1);
					} else {
						ErrorMessage = "Invalid vector (" + cltVector + "): character '" + value + "' was unexpected.";
						return;
					}

					try {
						switch (direction) {
							case "U":
								y -= Convert.ToSingle(tempVector[++i]);
								break;
							case "D":
								y += Convert.ToSingle(tempVector[++i]);
								break;
							case "R":
								x += Convert.ToSingle(tempVector[++i]);
								break;
							case "L":
								x -= Convert.ToSingle(tempVector[++i]);
								break;
							default:
								ErrorMessage = "Invalid vector (" + cltVector + "): expected a direction (U/D/L/R), found '" + direction + "'.";
								return;
						}
					} catch (FormatException) {
						ErrorMessage = "Invalid vector (" + cltVector + "): expected a distance value, found '" + tempVector[i] + "'.";
						return;
					}

					if (isAngle) {
						// This fixes that nasty 'VU' angle bug
						string angleDirection = tempVector[++i];
						float angleValue = 0;

						if (tempVector.Count > i + 1) {
							try {
								angleValue = Convert.ToSingle(tempVector[++i]);
							} catch (FormatException) {
								ErrorMessage = "Invalid vector (" + cltVector + "): expected a distance value, found '" + tempVector[i] + "'.";
								return;
							}
						}

						// A zero or missing second distance would make the angled entity a plain
						// straight move, so it is rejected.
						if (angleValue == 0) {
							ErrorMessage = "Invalid vector (" + cltVector + "): zero distance found after angle direction.";
							return;
						}

						switch (angleDirection) {
							case "U":
								y -= angleValue;
								break;
							case "D":
								y += angleValue;
								break;
							case "R":
								x += angleValue;
								break;
							case "L":
								x -= angleValue;
								break;
							default:
								ErrorMessage = "Invalid vector (" + cltVector + "): expected a direction (U/D/L/R), found '" + angleDirection + "'.";
								return;
						}
					}

					end = new PointF((int) x, (int) y);

					if (isBowEntity) {
						// Yikers - more stuff for BA - needs to figure out the direction of the bow and also the distance of the bow
						string bowDirection = tempVector[++i];
						float bowValue = 0;
						try {
							bowValue = Convert.ToSingle(tempVector[++i]);
						} catch (FormatException) {
							ErrorMessage = "Invalid vector (" + cltVector + "): expected a distance value, found '" + tempVector[i] + "'.";
							return;
						}

						if (bowValue == 0) {
							ErrorMessage = "Invalid vector (" + cltVector + "): zero distance found after bow indicator.";
							return;
						}

						// Pass this onto the entity for calculation, where we need to find out the
						// control position (where the mouse should sit) for the bow entity
						if (bowDirection == "I") {
							if (start.X == end.X || start.Y == end.Y) {
								// horizontal or vertical -- no adjustment needed
								ctrlPoint = AreaEntity.GetMidpoint(start, end);
									
								switch (direction) {
									case "R":
										ctrlPoint.Y += bowValue;
										break;
									case "L":
										ctrlPoint.Y -= bowValue;
										break;
									case "U":
										ctrlPoint.X += bowValue;
										break;
									case "D":
										ctrlPoint.X -= bowValue;
										break;
									default:
										ErrorMessage = "Invalid vector (" + cltVector + "): expected a direction (U/D/L/R), found '" + direction + "'.";
										return;
								}
							} else {
								PointF m = AreaEntity.GetMidpoint(start, end);

								// calculate the slope of the segment
								float slope = (end.Y - m.Y) / (end.X - m.X);

								// calculate the slope of the perpendicular bisector
								float slopePerp = -1f / slope;

								// calculate the equation of the perpendicular bisector
								float offset = -1 * (slopePerp * m.X - m.Y);

								float xVal;

								AreaEntity.Direction quadrant = AreaEntity.GetRelativeDirection(start, end);
								if (quadrant == AreaEntity.Direction.QuadrantI || quadrant == AreaEntity.Direction.QuadrantII) {
									// The bulge is applied as an x offset along the perpendicular
									// bisector, so the actual distance from the midpoint is larger
									// than bowValue unless the bisector is horizontal.
									xVal = m.X + bowValue;
								} else {
									xVal = m.X - bowValue;
								}

								float yVal = slopePerp * xVal + offset;

								ctrlPoint = new PointF(xVal, yVal);
							}
						} else if (bowDirection == "O") {
							if (start.X == end.X || start.Y == end.Y) {
								// horizontal or vertical -- no adjustment needed
								ctrlPoint = AreaEntity.GetMidpoint(start, end);

								switch (direction) {
									case "R":
										ctrlPoint.Y -= bowValue;
										break;
									case "L":
										ctrlPoint.Y += bowValue;
										break;
									case "U":
										ctrlPoint.X -= bowValue;
										break;
									case "D":
										ctrlPoint.X += bowValue;
										break;
									default:
										ErrorMessage = "Invalid vector (" + cltVector + "): expected a direction (U/D/L/R), found '" + direction + "'.";
										return;
								}
							} else {
								PointF m = AreaEntity.GetMidpoint(start, end);

								// calculate the slope of the segment
								float slope = (end.Y - m.Y) / (end.X - m.X);

								// calculate the slope of the perpendicular bisector
								float slopePerp = -1f / slope;

								// calculate the equation of the perpendicular bisector
								float offset = -1 * (slopePerp * m.X - m.Y);

								float xVal;

								AreaEntity.Direction quadrant = AreaEntity.GetRelativeDirection(start, end);
								// The quadrant test is the reverse of the "I" case, which places
								// an "O" bulge on the other side of the chord.
								if (quadrant == AreaEntity.Direction.QuadrantIII || quadrant == AreaEntity.Direction.QuadrantIV) {
									xVal = m.X + bowValue;
								} else {
									xVal = m.X - bowValue;
								}

								float yVal = slopePerp * xVal + offset;

								ctrlPoint = new PointF(xVal, yVal);
							}
						} else {
							ErrorMessage = "Invalid vector (" + cltVector + "): expected a bow direction (I/O), found '" + bowDirection + "'.";
							return;
						}

						BowEntity bow = new BowEntity(start, end, ctrlPoint);
						
						entities.Add(bow);
							
						isBowEntity = false;
					} else {
						// Line entity
						LineEntity line = new LineEntity(start, end);
						entities.Add(line);
					}

					// Next Start
					start = end;
					isBowEntity = false;
					isAngle = false;
				}
			} catch (ArgumentException) {
				ErrorMessage = "Invalid vector (" + cltVector + ").";
			} catch (InvalidOperationException) {
				ErrorMessage = "Invalid vector (" + cltVector + ").";
			} catch (IndexOutOfRangeException) {
				ErrorMessage = "Invalid vector (" + cltVector + ").";
			}
		}

		public static string ValidateArea(string vect) {
			if (vect == null) {
				return "";
			}

			Area area = new Area();

			// A fresh Area is used so validation never touches an existing area's entities.
			area.CreateAreaFromVector(vect.ToUpper());

			return area.ValidateArea();
		}

		public string ValidateArea() {
			try {
				// An open outline adds "Area does not close"; because ErrorMessage's setter clears
				// entities, SurfaceArea and Perimeter are then left out of the XML.
				if (!IsClosed) {
					if (ErrorMessage == "") {
						ErrorMessage = "Area does not close";
					} else {
						ErrorMessage += " Area does not close";
					}
				}

				XmlDocument xdoc = new XmlDocument();
				XmlNode parameters = xdoc.CreateElement("PARAMETERS");
				xdoc.AppendChild(parameters);

				XmlComment comment = xdoc.CreateComment("Sketch Vector Validation");
				parameters.AppendChild(comment);

				XmlNode error = xdoc.CreateElement("ERROR");
				if (ErrorMessage != "") {
					error.AppendChild(xdoc.CreateTextNode(ErrorMessage));
				}
				
				parameters.AppendChild(error);
					

				XmlNode area = xdoc.CreateElement("AREA");
				if (ErrorMessage == "") {
					area.AppendChild(xdoc.CreateTextNode(Convert.ToString(SurfaceArea)));
				}
				
				parameters.AppendChild(area);

				XmlNode perimeter = xdoc.CreateElement("PERIMETER");
				if (ErrorMessage == "") {
					perimeter.AppendChild(xdoc.CreateTextNode(Convert.ToString(Perimeter)));
				}
				
				parameters.AppendChild(perimeter);

				XmlNode vector = xdoc.CreateElement("VECTOR");
				// The vector is rebuilt from entities, not echoed from the input, so it shows what
				// the parser understood.
				vector.AppendChild(xdoc.CreateTextNode(Vector));

				parameters.AppendChild(vector);

				return xdoc.OuterXml;

			} catch (ArgumentException) {
				return "Error in validateArea";
			} catch (InvalidOperationException) {
				return "Error in validateArea";
			}
		}

		private List<string> SplitCltVector(string vct) {
			List<string> ret = new List<string>();
			string temp = "";	// This holds whatever word is currently being worked on
			char prevType = 'X';
			
			if (vct.Length > 0) {
				prevType = vct[0];
			}

			for (int i = 0; i < vct.Length; i++) {
				// Only uppercase letters and decimal digits are allowed; a decimal point or minus
				// sign is rejected, so distances are whole numbers.
				if (char.GetUnicodeCategory(vct[i]) != System.Globalization.UnicodeCategory.UppercaseLetter && char.GetUnicodeCategory(vct[i]) != System.Globalization.UnicodeCategory.DecimalDigitNumber) {
					ErrorMessage = "Invalid vector: character '" + vct[i].ToString() + "' was unexpected.";
					return null;
				}
				// A token ends whenever the character category changes, e.g. "BVR10U5IO3" splits
				// as "BVR", "10", "U", "5", "IO", "3". If the string is empty nothing is added.
				if (char.GetUnicodeCategory(vct[i]) != char.GetUnicodeCategory(prevType)) {
					// New piece of string
					ret.Add(temp);
					prevType = vct[i];
					temp = "";
				}
				temp += vct[i];
			}
			if (temp.Trim().Length > 0) {
				ret.Add(temp);
			}
			return ret;
		}

		// Public Properties

		/// <summary>
		/// Gets the CLT vector for this image
		/// </summary>
		public string Vector {
			get {
				string ret = "";


				PointF p1, p2, ctrlPoint;
				bool isFirstPoint = true;

				// First enumerate through the entities...
				foreach (AreaEntity ae in entities) {
					if (ae is LineEntity) {
						p1 = ae.StartPoint;
						p2 = ae.EndPoint;
						// The start point is written once, relative to (0,0), before the "C"
						// separator; a start at the origin writes just "C".
						if (isFirstPoint) {
							// Need to specify the start point
							isFirstPoint = false;
							if (p1.X < 0) {
								ret += "L" + (int) Math.Abs(p1.X);
							}

							if (p1.X > 0) {
								ret += "R" + (int) Math.Abs(p1.X);
							}

							if (p1.Y < 0) {
								ret += "U" + (int) Math.Abs(p1.Y);
							}

							if (p1.Y > 0) {
								ret += "D" + (int) Math.Abs(p1.Y);
							}
							ret += "C";
						}

						// For a mark only the start point and "M" are written.
						if (IsMark) {
							ret += "M";
							break;
						}
						if (p1.X == p2.X) {
							// The points are the same in X -- line going up or down
							ret += (p1.Y < p2.Y ? "D" : "U") + (int) Math.Abs(p1.Y - p2.Y);
						} else if (p1.Y == p2.Y) {
							// The points are the same in Y -- line going left or right
							ret += (p1.X < p2.X ? "R" : "L") + (int) Math.Abs(p1.X - p2.X);
						} else {
							// We have an angled line
							ret += "V";

							// Determine the direction of movement, looking only at the x coordinates for this
							ret += (p1.X < p2.X ? "R" : "L") + (int) Math.Abs(p1.X - p2.X);

							// Determine the direction of movement, looking only at the y coordinates for this
							ret += (p1.Y < p2.Y ? "D" : "U") + (int) Math.Abs(p1.Y - p2.Y);
						}
					} else {
						p1 = ae.StartPoint;
						p2 = ae.EndPoint;
						// Bow entities are written as "B" plus the move plus I/O and the bulge
						// distance, mirroring the parser.
						ctrlPoint = ((BowEntity) ae).CtrlPoint;
						if (isFirstPoint) {
							// Need to specify the start point
							isFirstPoint = false;
							if (p1.X < 0) {
								ret += "L" + (int) Math.Abs(p1.X);
							}

							if (p1.X > 0) {
								ret += "R" + (int) Math.Abs(p1.X);
							}

							if (p1.Y > 0) {
								ret += "D" + (int) Math.Abs(p1.Y);
							}

							if (p1.Y < 0) {
								ret += "U" + (int) Math.Abs(p1.Y);
							}
							ret += "C";
						}
						ret += "B";
						if (p1.X == p2.X) {
							// The points are the same in X -- line going up or down
							ret += (p1.Y < p2.Y ? "D" : "U") + (int) Math.Abs(p1.Y - p2.Y);
						} else if (p1.Y == p2.Y) {
							// The points are the same in Y -- line going left or right
							ret += (p1.X < p2.X ? "R" : "L") + (int) Math.Abs(p1.X - p2.X);
						} else {
							// We have an angled line
							ret += "V";

							// Determine the direction of movement, looking only at the x coordinates for this
							ret += (p1.X < p2.X ? "R" : "L") + (int) Math.Abs(p1.X - p2.X);

							// Determine the direction of movement, looking only at the y coordinates for this
							ret += (p1.Y < p2.Y ? "D" : "U") + (int) Math.Abs(p1.Y - p2.Y);
						}

						// Get midpoint of line segment
						float xVal = (p1.X + p2.X) / 2;
						float yVal = (p1.Y + p2.Y) / 2;

						PointF mid = new PointF(xVal, yVal);

						if (p1.X == p2.X) {
							// It's vertical -- the control point will either be right or left of the midpoint
							// I means the control point lies inside the area
							ret += (Contains(ctrlPoint) ? "I" : "O") + (int) Math.Abs(ctrlPoint.X - p2.X);
						} else if (p1.Y == p2.Y) {
							// It's horizontal -- the control point will either be above or below the midpoint
							ret += (Contains(ctrlPoint) ? "I" : "O") + (int) Math.Abs(ctrlPoint.Y - p2.Y);
						} else {
							// It's angled -- the side of the control point depends on the quadrant of the segment
							AreaEntity.Direction dir = AreaEntity.GetRelativeDirection(p1, p2);
							switch (dir) {
								case AreaEntity.Direction.QuadrantI:
								case AreaEntity.Direction.QuadrantII:
									// For angled bows only the x offset from the midpoint is
									// written, matching how the parser applied bowValue to x.
									ret += (ctrlPoint.X > mid.X ? "I" : "O") + (int) Math.Abs(ctrlPoint.X - mid.X);
									break;
								case AreaEntity.Direction.QuadrantIII:
								case AreaEntity.Direction.QuadrantIV:
									ret += (ctrlPoint.X < mid.X ? "I" : "O") + (int) Math.Abs(ctrlPoint.X - mid.X);
									break;
							}
							
						}
					}
				}
				return ret;
			}
		}

		/// <summary>
		/// Gets the surface area for this area.
		/// This is based on Green's Theorem/Maxwell's Theorem in case of Arcentries
		/// For calculating surface area of a polygon (if it's just lines and not bows)
		/// you can just use the polygon area formula, but we need to take into account
		/// the bows, which are area based, not line-based
		/// </summary>
		public float SurfaceArea {
			get {
				float ret = 0;
				List<PointF> tmpList = new List<PointF>();


				// The shoelace formula runs over line end points only; a bow's chord is skipped
				// here, so the polygon closes across it, and bows are corrected below.
				foreach (AreaEntity ae in entities) {
					if (ae is LineEntity) {
						tmpList.Add(ae.StartPoint);
						tmpList.Add(ae.EndPoint);
					}
				}

				for (int tmpCnt = 0; tmpCnt < tmpList.Count; tmpCnt++) {
					int tmpNextInd = (tmpCnt + 1) % tmpList.Count;

					ret += tmpList[tmpCnt].X * tmpList[tmpNextInd].Y;
					ret -= tmpList[tmpCnt].Y * tmpList[tmpNextInd].X;
				}

				// Taking the absolute value makes the result independent of winding direction.
				ret = Math.Abs(ret / 2);

				foreach (AreaEntity ae in entities) {
					if (ae is BowEntity) {
						PointF start = ae.StartPoint;
						PointF end = ae.EndPoint;
						PointF ctrlPoint = ((BowEntity) ae).CtrlPoint;

						// Get the mid-point of the bow
						float xVal = (start.X + end.X) / 2;
						float yVal = (start.Y + end.Y) / 2;

						PointF mid = new PointF(xVal, yVal);

						// The radius is half the distance of the bounding line for the bow
						float radius = AreaEntity.GetDistance(start, end) / 2;

						// Calculate the distance between the two points
						float controlToMid = AreaEntity.GetDistance(ctrlPoint, mid);

						// Area of the ellipse spanned by the bow
						float bowArea = ((float) Math.PI * radius * controlToMid);

						// Depending on whether or not the mid-point is contained within
						// the area, we're either adding or subtracting area from the
						// total area
						GraphicsPath path = Path;
						// A control point inside the path means the bow bulges inward, so its
						// half-ellipse is subtracted; otherwise it is added.
						if (path.IsVisible(ctrlPoint)) {
							// Convex
							ret -= bowArea * (0.5f);
						} else {
							// Concave
							ret += bowArea * (0.5f);
						}
					}
				}
				// The result is rounded to whole square units.
				return (float) Math.Round(ret);
			}
		}

		/// <summary>
		/// Gets the perimeter for this area
		/// This is based on Maxwell's Theorem
		/// </summary>
		public float Perimeter {
			get {
				float ret = 0;
				PointF ctrlPoint;

				foreach (AreaEntity ae in entities) {
					// Hidden entities are left out of the perimeter.
					if (ae.IsVisible) {
						if (ae is LineEntity) {
							ret += AreaEntity.GetDistance(ae.StartPoint, ae.EndPoint);
						} else {
							ctrlPoint = ((BowEntity) ae).CtrlPoint;
							// Get the midpoint of the bow
							float xVal = (ae.StartPoint.X + ae.EndPoint.X) / 2;
							float yVal = (ae.StartPoint.Y + ae.EndPoint.Y) / 2;

							PointF mid = new PointF(xVal, yVal);

							// Calculate circumference of sketch --
							// Maxwell's Theorem
							float h = AreaEntity.GetDistance(ae.StartPoint, ae.EndPoint) / 2;
							float d = AreaEntity.GetDistance(ctrlPoint, mid);

							// from http://en.wikipedia.org/wiki/Ellipse#Circumference -- better approximation with small errors
							float x = (h - d) / (h + d);
							// Ramanujan's ellipse approximation with h and d in place of the axis
							// sums; e.g. h = d gives x = 0 and bowSize = PI * 2h, halved below.
							float bowSize = (float) Math.PI * (h + d) * (1 + (3 * x * x) / (10 + (float) Math.Sqrt(4 - 3 * x * x)));

							// Approximate the size of the bow as if it was only half a circle (+/-5%)
							ret += bowSize * 0.5f;
						}
					}
				}
				return (float) Math.Round(ret);
			}
		}

		public void Translate(float x, float y) {
			foreach (AreaEntity ae in entities) {
				ae.Translate(x, y);
			}
		}

		/// <summary>
		/// Checks to see if the area is closed
		/// </summary>
		public bool IsClosed {
			get {
				// Closed means the first start point exactly equals the last end point; truncation
				// to whole units when parsing makes this exact comparison workable.
				return (entities.Count > 0 && entities[0].StartPoint == entities[entities.Count - 1].EndPoint);
			}
		}

		/// <summary>
		/// Checks to see if this point is contained within this area
		/// </summary>
		/// <param name="p">The point to test to see if contained in this area</param>
		/// <returns>True if the area contains the point, False otherwise</returns>
		public bool Contains(PointF p) {
			GraphicsPath path = Path;

			// If the area is really tiny, the IsVisible function sometimes
			// rounds down to zero, and won't draw it. So we need to make a special
			// test on those areas to see if they're within the +/- 1 range.
			if (path.GetBounds().Width < 3 || path.GetBounds().Height < 3) {
				RectangleF bounds = new RectangleF(path.GetBounds().Left - 1, path.GetBounds().Top - 1, path.GetBounds().Width + 2, path.GetBounds().Height + 2);
				return bounds.Contains(p);
			}
			return path.IsVisible(p);
		}

		/// <summary>
		/// Gets the GraphicsPath associated with this image
		/// </summary>
		public GraphicsPath Path {
			get {
				GraphicsPath path = new GraphicsPath();

				if (IsMark) {
					// A mark has no outline, so a small fixed rectangle around the point stands in
					// for hit testing and bounds.
					path.AddRectangle(new RectangleF(MarkPoint.X - 1, MarkPoint.Y - 2, 2, 3));
				} else {
					foreach (AreaEntity ae in entities) {
						ae.AddToPath(path);
					}
				}
				return path;
			}
		}

		public PointF Midpoint {
			get {
				if (IsMark) {
					return MarkPoint;
				}
				RectangleF bounds = Path.GetBounds();
				return new PointF(bounds.Left + bounds.Width / 2, bounds.Top + bounds.Height / 2);
			}
		}

		/// <summary>
		/// This is not the default close method, this method should only close the image when
		/// the user is done with it because it may actually add a line to the area which was NOT
		/// originally there.
		/// </summary>
		public void CloseArea() {
			// Nothing is added for zero or one entity or an already closed area.
			if (entities.Count <= 1 || IsClosed) {
				return;
			}

			PointF start = entities[0].StartPoint;
			PointF first = entities[0].EndPoint;
			PointF end = entities[entities.Count - 1].EndPoint;

			// If the gap is axis-aligned, one straight line closes it.
			if (end.X == start.X || end.Y == start.Y) {
				LineEntity line = new LineEntity(end, start);
				entities.Add(line);
			} else {
				PointF dogleg;
				bool isOnLine = false;

				// Otherwise two axis-aligned lines form a dogleg through a corner point chosen
				// from start and end.
				if (start.X < end.X && start.Y < end.Y) {
					dogleg = new PointF(end.X, start.Y);
				} else {
					dogleg = new PointF(start.X, end.Y);
				}

				// Check for dogleg on line
				if (dogleg.X == start.X && (dogleg.Y >= Math.Min(start.Y, first.Y) && dogleg.Y <= Math.Max(start.Y, first.Y))) {
					isOnLine = true;
				} else if (dogleg.Y == start.Y &&
					(dogleg.X >= (start.X < first.X ? start.X : first.X) &&
					dogleg.X <= (start.X < first.X ? first.X : start.X))) {
					isOnLine = true;
				}

				if (isOnLine) {
					if (start.X < end.X && start.Y < end.Y) {
						dogleg = new PointF(start.X, end.Y);
					} else {
						dogleg = new PointF(end.X, start.Y);
					}
				}

				entities.Add(new LineEntity(end, dogleg));
				entities.Add(new LineEntity(dogleg, start));
			}
		}

		public Area Clone() {
			// Only entities are copied; codes, table, Lline, mark and error fields are left at
			// defaults.
			Area retArea = new Area();
			foreach (AreaEntity ae in entities) {
				retArea.AreaEntities.Add(ae.Clone());
			}
			return retArea;
		}

		#region IComparable Members

		int System.IComparable.CompareTo(object obj) {
			if (obj is Area) {
				Area t = obj as Area;
				// Areas with a valid vector sort before those without.
				if (this.HasValidVector == t.HasValidVector) {
					// Sort by lline, unless it's a crawl space or condo addition
					// in which case it has to be in a special order
					if (this.Table == t.Table) {
						if (this.Lline == t.Lline) {
							// Basically we want to sort A1 before A2 before A10, but A1 through A9 need to come before A10, so we can't
							// just do a basic string sort.
							int mine = 0;
							try {
								// VectorCode is like "A12", so the number after the first letter
								// orders A1, A2 ... A10 numerically; a missing or non-numeric code
								// sorts as 1000, after normal ones.
								mine = Convert.ToInt32(this.VectorCode.Substring(1));
							} catch (FormatException) {
								mine = 1000;
							} catch (ArgumentException) {
								mine = 1000;
							}
							int other = 0;
							try {
								other = Convert.ToInt32(t.VectorCode.Substring(1));
							} catch (FormatException) {
								other = 1000;
							} catch (ArgumentException) {
								other = 1000;
							}
							return mine.CompareTo(other);
						} else {
							return this.Lline.CompareTo(t.Lline);
						}
					} else {
						// ADDN and COMINTEXT areas sort before other tables; different tables that
						// are neither compare as 1 both ways, so the order between them is not
						// consistent.
						if (this.Table == "ADDN" || this.Table == "COMINTEXT") {
							// These need to come first because sketch size labels are based on the size of the sketch and the code does not support
							// for instance, trying to draw a first floor label if it is smaller than the crawlspace addition...
							return -1;
						}
						return 1;
					}
				} else if (!this.HasValidVector) {
					return 1;
				} else {
					return -1;
				}
			}
			return 0;
		}

		#endregion

		public void DrawArea(Graphics g, Pen pen, bool selected, Handle h, bool useColors, bool drawOutline) {
			if (IsMark) {
				// Calculate the size of one device space unit
				PointF[] pts = new PointF[] {
					new PointF(0, 0), new PointF(0, 1)
				};
				// Transforming a unit step gives the device size of one world unit, so the mark
				// keeps a fixed screen size at any zoom.
				g.Transform.TransformPoints(pts);
				float ds = AreaEntity.GetDistance(pts[0], pts[1]);
				Pen markPen = new Pen(Color.Black, 2 / ds);

				// Size the mark so it stays the same on screen at different zoom levels
				MarkScaledRect = new RectangleF(MarkPoint.X - 5 / ds, MarkPoint.Y - 5 / ds, 10 / ds, 10 / ds);

				g.DrawLine(markPen, MarkScaledRect.Left, MarkScaledRect.Top, MarkScaledRect.Right, MarkScaledRect.Bottom);
				g.DrawLine(markPen, MarkScaledRect.Right, MarkScaledRect.Top, MarkScaledRect.Left, MarkScaledRect.Bottom);
			} else {
				if (HasValidVector) {
					if (useColors) {
						g.FillPath(new SolidBrush(FillColor), Path);
					}
					if (drawOutline) {
						foreach (AreaEntity ae in entities) {
							if (ae.IsVisible) {
								ae.DrawEntity(g, pen, selected, h);
							}
						}
					}
				}
			}
		}
		
		public void DrawLabelAndDimensions(Graphics g, Font font, Brush labelBrush, Brush dimensionBrush, string label, bool showSurfaceArea, bool showDimensions) {
			if (!HasValidVector) {
				return;
			}
			
			GraphicsPath path = Path;
			RectangleF bounds = path.GetBounds();

			// We need a special case for really small areas, like louvered windows
			// that are about 1px by 2px...
			if (showSurfaceArea && !IsMark && g.MeasureString(label + "\n(" + SurfaceArea + ")", font).Height <= bounds.Height) {
				label = label + "\n(" + SurfaceArea + ")";
			}

			// We have to find out where there is space to draw the label,
			// if we just draw it in the exact middle of the sketch it may
			// not be legible on sketches with crazy shapes.  So we take the midpoint
			// of the points that are the greatest distance apart along the middle
			// column and row of pixels
			float xVal = (bounds.Left + bounds.Right) / 2;
			PointF oldPoint = new PointF(xVal, bounds.Top - 1);
			PointF newPoint = new PointF(xVal, bounds.Top);
			List<PointF> entryPoints = new List<PointF>();
			List<PointF> exitPoints = new List<PointF>();
			PointF mid;

			if (IsMark) {
				mid = MarkPoint;
				mid.Y -= MarkScaledRect.Height;
			} else {
				Pen p = new Pen(Color.Black);
				p.Width = 0;

				// The middle column is scanned one unit at a time, recording where it enters and
				// leaves the interior, ignoring outline pixels.
				for (float y = bounds.Top; y <= bounds.Bottom + 1; y++) {
					newPoint.Y = y;
					if (path.IsVisible(newPoint) && !path.IsOutlineVisible(newPoint, p)) {
						if (!path.IsVisible(oldPoint) || path.IsOutlineVisible(oldPoint, p)) {
							entryPoints.Add(oldPoint);
						}
					}
					if (path.IsVisible(oldPoint) && !path.IsOutlineVisible(oldPoint, p)) {
						if (!path.IsVisible(newPoint) || path.IsOutlineVisible(newPoint, p)) {
							exitPoints.Add(newPoint);
						}
					}
					oldPoint = newPoint;
				}
				// Unmatched column results are thrown away so the row scan below starts fresh and
				// entries pair with exits by index.
				if (entryPoints.Count < 1 || exitPoints.Count < 1 || entryPoints.Count != exitPoints.Count) {
					entryPoints.Clear();
					exitPoints.Clear();
				}

				float yVal = (bounds.Top + bounds.Bottom) / 2;
				oldPoint = new PointF(bounds.Left - 1, yVal);
				newPoint = new PointF(bounds.Left, yVal);

				for (float x = bounds.Left; x <= bounds.Right + 1; x++) {
					newPoint.X = x;
					if (path.IsVisible(newPoint) && !path.IsOutlineVisible(newPoint, p)) {
						if (!path.IsVisible(oldPoint) || path.IsOutlineVisible(oldPoint, p)) {
							entryPoints.Add(oldPoint);
						}
					}
					if (path.IsVisible(oldPoint) && !path.IsOutlineVisible(oldPoint, p)) {
						if (!path.IsVisible(newPoint) || path.IsOutlineVisible(newPoint, p)) {
							exitPoints.Add(newPoint);
						}
					}
					oldPoint = newPoint;
				}

				// With no clean entry/exit pairs the label falls back to the centre of the bounds.
				if (entryPoints.Count < 1 || exitPoints.Count < 1 || entryPoints.Count != exitPoints.Count) {
					mid = Midpoint;
				} else {
					PointF point1, point2;

					point1 = entryPoints[0];
					point2 = exitPoints[0];
					// The longest interior run across the middle row or column is chosen so the
					// label sits where there is most room.
					for (int i = 0; i < entryPoints.Count; i++) {
						if (AreaEntity.GetDistance(entryPoints[i], exitPoints[i]) > AreaEntity.GetDistance(point1, point2)) {
							point1 = entryPoints[i];
							point2 = exitPoints[i];
						}
					}

					mid = AreaEntity.GetMidpoint(point1, point2);
				}
			}

			StringFormat format = new StringFormat();	// handles alignment of the label text
			format.Alignment = StringAlignment.Center;
			format.LineAlignment = StringAlignment.Center;

			g.DrawString(label, font, labelBrush, mid.X, mid.Y, format);

			if (showDimensions && !IsMark) {
				DrawLineDimensions(g, font, dimensionBrush, label, mid);
			}
		}

		protected void DrawLineDimensions(Graphics g, Font font, Brush brush, string areaLabel, PointF labelLocation) {
			GraphicsPath path = Path;

			StringFormat format = new StringFormat();	// handles alignment of the label text
			format.Alignment = StringAlignment.Center;
			format.LineAlignment = StringAlignment.Center;

			// This is a bit hackish: we optimize for some rectangular parts
			// that have top/middle/bottom x widths and a couple other cases...
			// others just use the original logic
			if (entities.Count == 4) {
				SizeF labelSize = g.MeasureString(areaLabel, font);

				AreaEntity left = null;
				AreaEntity right = null;
				AreaEntity up = null;
				AreaEntity down = null;
				
				// Entities 0 and 2 are paired only when both are vertical lines with equal
				// midpoint Y, otherwise their dimensions are drawn directly.
				if (entities[0] is LineEntity && entities[0].IsVertical &&
					entities[2] is LineEntity && entities[2].IsVertical &&
					entities[0].Midpoint.Y == entities[2].Midpoint.Y) {
					// These are the left and right sides of a perfectly rectangular sketch...
					left = (entities[0].StartPoint.X < entities[2].StartPoint.X ? entities[0] : entities[2]);
					right = (entities[0].StartPoint.X < entities[2].StartPoint.X ? entities[2] : entities[0]);
				} else if (entities[0] is LineEntity && entities[0].IsHorizontal &&
					entities[2] is LineEntity && entities[2].IsHorizontal &&
					entities[0].Midpoint.X == entities[2].Midpoint.X) {
					// These are the top and bottom sides of a perfectly rectangular sketch...
					up = (entities[0].StartPoint.Y < entities[2].StartPoint.Y ? entities[0] : entities[2]);
					down = (entities[0].StartPoint.Y < entities[2].StartPoint.Y ? entities[2] : entities[0]);
				} else {
					if (entities[0].DimensionIsVisible) {
						g.DrawString(entities[0].Dimension, font, brush, entities[0].GetDimensionLocation(g, font, IsClockwise), format);
					}
					if (entities[2].DimensionIsVisible) {
						g.DrawString(entities[2].Dimension, font, brush, entities[2].GetDimensionLocation(g, font, IsClockwise), format);
					}
				}
				
				// Do the same check on the other side

				if (entities[1] is LineEntity && entities[1].IsVertical &&
					entities[3] is LineEntity && entities[3].IsVertical &&
					entities[1].Midpoint.Y == entities[3].Midpoint.Y) {
					// These are the left and right sides of a perfectly rectangular sketch...
					left = (entities[1].StartPoint.X < entities[3].StartPoint.X ? entities[1] : entities[3]);
					right = (entities[1].StartPoint.X < entities[3].StartPoint.X ? entities[3] : entities[1]);
				} else if (entities[1] is LineEntity && entities[1].IsHorizontal &&
					entities[3] is LineEntity && entities[3].IsHorizontal &&
					entities[1].Midpoint.X == entities[3].Midpoint.X) {
					// These are the top and bottom sides of a perfectly rectangular sketch...
					up = (entities[1].StartPoint.Y < entities[3].StartPoint.Y ? entities[1] : entities[3]);
					down = (entities[1].StartPoint.Y < entities[3].StartPoint.Y ? entities[3] : entities[1]);
				} else {
					if (entities[1].DimensionIsVisible) {
						g.DrawString(entities[1].Dimension, font, brush, entities[1].GetDimensionLocation(g, font, IsClockwise), format);
					}
					if (entities[3].DimensionIsVisible) {
						g.DrawString(entities[3].Dimension, font, brush, entities[3].GetDimensionLocation(g, font, IsClockwise), format);
					}
				}

				if (left != null && right != null) {
					PointF leftSide = left.GetDimensionLocation(g, font, IsClockwise);
					PointF rightSide = right.GetDimensionLocation(g, font, IsClockwise);

					SizeF leftSideSize = g.MeasureString(left.Dimension, font);
					SizeF rightSideSize = g.MeasureString(right.Dimension, font);

					// Text widths are checked at 45 percent so labels that would touch each other
					// or the area label are shifted vertically out of the way.
					if (leftSide.X + leftSideSize.Width * 0.45f >= rightSide.X - rightSideSize.Width * 0.45f
						|| leftSide.X + leftSideSize.Width * 0.45f >= labelLocation.X - labelSize.Width * 0.45f) {
						leftSide.Y += (labelSize.Height + leftSideSize.Height) * 0.45f;
					}
					if (rightSide.X - rightSideSize.Width * 0.45f <= leftSide.X + leftSideSize.Width * 0.45f
						|| rightSide.X - rightSideSize.Width * 0.45f <= labelLocation.X + labelSize.Width * 0.45f) {
						rightSide.Y -= (labelSize.Height + rightSideSize.Height) * 0.45f;
					}

					if (left.DimensionIsVisible) {
						g.DrawString(left.Dimension, font, brush, leftSide, format);
					}

					if (right.DimensionIsVisible) {
						g.DrawString(right.Dimension, font, brush, rightSide, format);
					}
				}

				if (up != null && down != null) {
					PointF upSide = up.GetDimensionLocation(g, font, IsClockwise);
					PointF downSide = down.GetDimensionLocation(g, font, IsClockwise);
					
					SizeF upSideSize = g.MeasureString(up.Dimension, font);
					SizeF downSideSize = g.MeasureString(down.Dimension, font);

					// The same overlap check along Y shifts the top and bottom dimensions
					// sideways.
					if (upSide.Y + upSideSize.Height * 0.45f >= downSide.Y - downSideSize.Height * 0.45f ||
						upSide.Y + upSideSize.Height * 0.45f >= labelLocation.Y - labelSize.Height * 0.45f) {
						upSide.X -= (labelSize.Width + upSideSize.Width) * 0.45f;
					}

					if (downSide.Y - downSideSize.Height * 0.45f <= upSide.Y + upSideSize.Height * 0.45f ||
						downSide.Y - downSideSize.Height * 0.45f <= labelLocation.Y + labelSize.Height * 0.45f) {
						downSide.X += (labelSize.Width + downSideSize.Width) * 0.45f;
					}

					if (up.DimensionIsVisible) {
						g.DrawString(up.Dimension, font, brush, upSide, format);
					}

					if (down.DimensionIsVisible) {
						g.DrawString(down.Dimension, font, brush, downSide, format);
					}
				}
			} else {
				foreach (AreaEntity ae in entities) {
					if (ae.DimensionIsVisible) {
						g.DrawString(ae.Dimension, font, brush, ae.GetDimensionLocation(g, font, IsClockwise), format);
					}
				}
			}
		}
	}
}
