#!/bin/bash
# Stand-in for the Windows POS host, not part of PrintDaemon. It brings up, where not yet up,
# what the daemon finds on such a host, and returns (stubs/start.sh runs it first):
#  - an X display, Xvfb on :99, when DISPLAY is unset or :99 and no server is there;
#  - the ko_KR.UTF-8 locale (VB's Asc counts Hangul as two columns, as on Korean Windows);
#  - HKCU\Software in Mono's registry (Windows always has it);
#  - a serial receipt printer: a socat pty pair, stubs/escpos_printer.py on its far end and
#    its near end, ttyS0, registered under HKLM\HARDWARE\DEVICEMAP\SERIALCOMM, as Windows lists
#    COM ports; and a second registered port, ttyS1, with nothing on its far end;
#  - an installed printer: cupsd with one raw queue, ReceiptPrinter;
#  - the C stand-ins built into $PRINTDAEMON_STUBS: libmodemlines.so (LD_PRELOAD, modem-line
#    ioctls on a pty), libwinspool.Drv.so and libshell32.so (LD_LIBRARY_PATH).
# Run as root (it writes /etc). Settings: PRINTDAEMON_STUBS (default /tmp/printdaemon) holds the
# COM ports, the serial printer's paper.bin and spool/<printer>.prn of the installed printer;
# STUB_PAPER_MM (58 or 80) is the paper width the serial printer reports.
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

if [ "${DISPLAY:-:99}" = :99 ] && ! pgrep -f "^Xvfb :99" >/dev/null; then
    rm -f /tmp/.X99-lock /tmp/.X11-unix/X99   # left by a server that no longer runs
    setsid Xvfb :99 >/dev/null 2>&1 &
    while [ ! -e /tmp/.X11-unix/X99 ]; do sleep 0.1; done
fi

mkdir -p ~/.mono/registry/CurrentUser/software

if ! pgrep -f "link=$RUN/ttyS0" >/dev/null; then
    rm -f "$RUN/printer-end"
    setsid socat pty,raw,echo=0,link="$RUN/ttyS0" pty,raw,echo=0,link="$RUN/printer-end" >/dev/null 2>&1 &
    while [ ! -e "$RUN/printer-end" ]; do sleep 0.1; done
    setsid python3 "$ROOT/stubs/escpos_printer.py" "$RUN/printer-end" "$RUN/paper.bin" >/dev/null 2>&1 &
    # A second COM port with no printer on its far end: it opens, but nothing answers.
    setsid socat pty,raw,echo=0,link="$RUN/ttyS1" pty,raw,echo=0,link="$RUN/nothing-end" >/dev/null 2>&1 &
fi
SERIALCOMM=/etc/mono/registry/LocalMachine/hardware/devicemap/serialcomm
mkdir -p "$SERIALCOMM"
echo "<values><value name=\"\\Device\\Serial0\" type=\"string\">$RUN/ttyS0</value>" \
    "<value name=\"\\Device\\Serial1\" type=\"string\">$RUN/ttyS1</value></values>" > "$SERIALCOMM/values.xml"

until LC_ALL=C lpstat -r 2>/dev/null | grep -q "scheduler is running"; do
    pgrep -x cupsd >/dev/null || cupsd </dev/null >/dev/null 2>&1
    sleep 0.2
done
lpstat -v ReceiptPrinter >/dev/null 2>&1 || lpadmin -p ReceiptPrinter -E -v ipp://localhost/printers/none

