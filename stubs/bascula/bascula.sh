#!/usr/bin/env bash
# Starts the scale (bascula) stand-in: builds stubs/bascula/bin/libtiocm.so (modem lines for pseudo-terminals, see
# tiocm.c) and runs bascula.py, which sends the weight on a pseudo-terminal linked at the path given.
# The program must then run with LD_PRELOAD=<repo>/stubs/bascula/bin/libtiocm.so and Conf.ini [DATOS]
# BASCULA=True, PUERTO=<that path>.   Usage: bascula.sh /tmp/bascula [peso.txt] [kilos]
set -euo pipefail
aqui="$(cd "$(dirname "$0")" && pwd)"
mkdir -p "$aqui/bin"
[ "$aqui/bin/libtiocm.so" -nt "$aqui/tiocm.c" ] || gcc -shared -fPIC -O2 -o "$aqui/bin/libtiocm.so" "$aqui/tiocm.c" -ldl
exec python3 "$aqui/bascula.py" "$@"
