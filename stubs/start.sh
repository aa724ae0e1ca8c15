#!/bin/bash
# The README's start command. stubs/host.sh first brings up the stand-ins for the Windows host
# (not part of PrintDaemon); then the daemon runs under Mono in the foreground, with what they
# need: the display, the Korean locale, MONO_IOMAP=all for the code's backslash paths, and the C
# stand-ins on LD_PRELOAD and LD_LIBRARY_PATH.
set -e
ROOT=$(cd "$(dirname "$0")/.." && pwd)
RUN=${PRINTDAEMON_STUBS:-/tmp/printdaemon}
"$ROOT/stubs/host.sh"
cd "$ROOT"
exec env DISPLAY="${DISPLAY:-:99}" LANG=ko_KR.UTF-8 MONO_IOMAP=all LD_LIBRARY_PATH="$RUN" LD_PRELOAD="$RUN/libmodemlines.so" \
    WINSPOOL_DIR="$RUN/spool" mono src/bin/Debug/net48/PrintDaemon.exe
