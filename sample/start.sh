#!/bin/sh
# sample/start.sh [--fresh] PROGRAM.exe [args]: runs a program of bin/ on the sample data set.
# sample/run/ (git-ignored) is made from sample/data and sample/ws if missing or with --fresh; the
# workstation files get absolute paths in the program's own form (trailing backslash); sample/exe/*
# (SYSTEM.INI) is copied into bin/, the EXE_PATH. The program starts in run/ws. Windows need xvfb-run -a.
set -e
here=$(cd "$(dirname "$0")" && pwd); bin=$(cd "$here/../bin" && pwd); run="$here/run"
if [ "$1" = "--fresh" ]; then rm -rf "$run"; shift; fi
if [ ! -d "$run" ]; then
  mkdir -p "$run" && cp -r "$here/data" "$here/ws" "$run/"
  for f in "$run"/ws/*; do sed -i "s|@EXE@|$bin\\\\|; s|@DATA@|$run/data\\\\|" "$f"; done
fi
cp "$here"/exe/* "$bin/"
[ $# -gt 0 ] || exit 0
prog=$1; shift
cd "$run/ws" && MONO_IOMAP=all exec mono "$bin/$prog" "$@"
