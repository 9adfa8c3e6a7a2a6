#!/bin/sh
# Builds the native stand-ins (kernel32.c, ptyioctl.c) into stubs/lib for this machine.
set -e
cd "$(dirname "$0")"
mkdir -p lib
gcc -shared -fPIC -O2 -Wall -o lib/libkernel32.so kernel32.c
gcc -shared -fPIC -O2 -Wall -o lib/libptyioctl.so ptyioctl.c -ldl
