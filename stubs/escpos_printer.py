#!/usr/bin/env python3
"""Stand-in for an ESC/POS receipt printer on a serial line; not part of PrintDaemon.

Usage: escpos_printer.py TTY PAPER. It holds TTY (the far end of the socat pty pair whose near
end the daemon opens as its COM port) and appends every byte it receives to the file PAPER, its
paper. It answers a real-time status request (DLE EOT n) as an online printer, and an ID request
(GS I n) with the paper width in mm that STUB_PAPER_MM gives (58 or 80, default 80); those two
requests are answered, not printed. A pty has no baud rate, so it answers at any rate.
"""
import os
import sys

port, paper = sys.argv[1], sys.argv[2]
width = int(os.environ.get("STUB_PAPER_MM", "80"))
fd = os.open(port, os.O_RDWR | os.O_NOCTTY)
pending = b""
while True:
    buf = pending + os.read(fd, 4096)
    printed, pending, i = bytearray(), b"", 0
    while i < len(buf):
        if buf[i] in (0x10, 0x1D) and len(buf) - i < 3:
            pending = buf[i:]
            break
        if buf[i:i + 2] == b"\x10\x04":
            os.write(fd, b"\x12")  # online, no error
            i += 3
        elif buf[i:i + 2] == b"\x1dI":
            os.write(fd, bytes([width]))
            i += 3
        else:
            printed.append(buf[i])
            i += 1
    with open(paper, "ab") as f:
        f.write(printed)
