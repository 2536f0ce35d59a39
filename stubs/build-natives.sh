#!/usr/bin/env bash
# Builds the native stand-ins in stubs/, each lib<name>.so beside its <name>.c, when missing or
# older than the source: ptyserial (LD_PRELOAD for Mono's SerialPort on pseudo-terminals) and
# coredll, wininet and ftd2xx, which VALRETRO.exe.config maps with <dllmap> and the 009 build
# copies beside the program. Run it before building 009.
set -euo pipefail
stubs=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
for n in ptyserial coredll wininet ftd2xx; do
	src=$stubs/$n/$n.c lib=$stubs/$n/lib$n.so
	if [ -f "$src" ] && { [ ! -e "$lib" ] || [ "$src" -nt "$lib" ]; }; then
		gcc -shared -fPIC -O2 -o "$lib" "$src" -ldl
	fi
done
