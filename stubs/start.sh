#!/bin/bash
# Stand-in for the Windows POS host, not part of PrintDaemon. It brings up, where not yet up,
# what the daemon finds on such a host, then starts the daemon under Mono in the foreground:
#  - an X display (Xvfb :99) when DISPLAY is not set, for the tray window;
#  - the ko_KR.UTF-8 locale (VB's Asc counts Hangul as two columns, as on Korean Windows);
#  - HKCU\Software in Mono's registry (Windows always has it);
#  - a serial receipt printer: a socat pty pair, stubs/escpos_printer.py on its far end and
#    its near end registered under HKLM\HARDWARE\DEVICEMAP\SERIALCOMM, as Windows lists COM ports;
#  - an installed printer: cupsd with one raw queue, ReceiptPrinter;
#  - the C stand-ins built into $PRINTDAEMON_STUBS: libmodemlines.so (LD_PRELOAD, modem-line
#    ioctls on a pty), libwinspool.Drv.so and libshell32.so (LD_LIBRARY_PATH).
# Run as root (it writes /etc). Settings: PRINTDAEMON_STUBS (default /tmp/printdaemon) holds the
# COM port ttyS0, the serial printer's paper.bin and spool/<printer>.prn of the installed
# printer; STUB_PAPER_MM (58 or 80) is the paper width the serial printer reports.
set -e
ROOT=$(cd "$(dirname "$0")/.." && pwd)
RUN=${PRINTDAEMON_STUBS:-/tmp/printdaemon}
mkdir -p "$RUN/spool"

gcc -shared -fPIC -o "$RUN/libmodemlines.so" "$ROOT/stubs/modemlines.c" -ldl
gcc -shared -fPIC -o "$RUN/libwinspool.Drv.so" "$ROOT/stubs/winspool.c" -l:libcups.so.2
gcc -shared -fPIC -o "$RUN/libshell32.so" "$ROOT/stubs/shell32.c"

if ! locale -a | grep -qx ko_KR.utf8; then
    sed -i 's/^# *ko_KR.UTF-8 UTF-8/ko_KR.UTF-8 UTF-8/' /etc/locale.gen
    locale-gen >/dev/null
fi

if [ -z "$DISPLAY" ]; then
    export DISPLAY=:99
    pgrep -x Xvfb >/dev/null || { setsid Xvfb :99 >/dev/null 2>&1 & sleep 1; }
fi

mkdir -p ~/.mono/registry/CurrentUser/software

if ! pgrep -f "link=$RUN/ttyS0" >/dev/null; then
    setsid socat pty,raw,echo=0,link="$RUN/ttyS0" pty,raw,echo=0,link="$RUN/printer-end" >/dev/null 2>&1 &
    while [ ! -e "$RUN/printer-end" ]; do sleep 0.1; done
    setsid python3 "$ROOT/stubs/escpos_printer.py" "$RUN/printer-end" "$RUN/paper.bin" >/dev/null 2>&1 &
fi
SERIALCOMM=/etc/mono/registry/LocalMachine/hardware/devicemap/serialcomm
mkdir -p "$SERIALCOMM"
echo "<values><value name=\"\\Device\\Serial0\" type=\"string\">$RUN/ttyS0</value></values>" > "$SERIALCOMM/values.xml"

pgrep -x cupsd >/dev/null || { cupsd; sleep 1; }
lpstat -v ReceiptPrinter >/dev/null 2>&1 || lpadmin -p ReceiptPrinter -E -v ipp://localhost/printers/none

cd "$ROOT"
exec env LANG=ko_KR.UTF-8 MONO_IOMAP=all LD_LIBRARY_PATH="$RUN" LD_PRELOAD="$RUN/libmodemlines.so" \
    WINSPOOL_DIR="$RUN/spool" mono src/bin/Debug/net48/PrintDaemon.exe
