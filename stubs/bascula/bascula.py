#!/usr/bin/env python3
# Stand-in for the serial scale (bascula) that 006/007/010/012 read through System.IO.Ports.SerialPort
# (Conf.ini [DATOS] BASCULA=True, PUERTO=<port>). It opens a pseudo-terminal pair, links its device to the path
# given (that path goes in PUERTO) and, like a scale left in continuous mode, sends the weight on the plate
# five times a second as " 1.250 KG  ST" + CR LF. The weight is the number in the file given as second argument
# (edit it to "put goods on the plate"); without a file it is the third argument, 0 by default.
# Usage: bascula.py /tmp/bascula [peso.txt] [kilos]
import os, pty, signal, sys, time, tty

signal.signal(signal.SIGTERM, lambda *_: sys.exit(0))
link = sys.argv[1]
archivo = sys.argv[2] if len(sys.argv) > 2 else ""
fijo = float(sys.argv[3]) if len(sys.argv) > 3 else 0.0
master, slave = pty.openpty()
tty.setraw(slave)
if os.path.lexists(link):
    os.remove(link)
os.symlink(os.ttyname(slave), link)
print(f"bascula en {link} -> {os.ttyname(slave)}", flush=True)
try:
    while True:
        kilos = fijo
        if archivo and os.path.exists(archivo):
            try:
                kilos = float(open(archivo).read().strip() or 0)
            except ValueError:
                pass
        os.write(master, f" {kilos:.3f} KG  ST\r\n".encode())
        time.sleep(0.2)
finally:
    os.remove(link)
