#!/usr/bin/env bash
# Mono's SerialPort.Open sets the DTR and RTS lines with ioctls that a pseudo-terminal refuses.
# This writes a copy of Mono's config in which MonoPosixHelper's set_signal maps to libc's abs,
# which never fails, and prints its path for MONO_CONFIG. The program's code is not changed.
out=${TMPDIR:-/tmp}/pm215e-mono.config
sed 's|^\(\s*\)<dllmap dll="MonoPosixHelper"|\1<dllmap dll="MonoPosixHelper"><dllentry dll="libc.so.6" name="set_signal" target="abs"/></dllmap>\n&|' \
  /etc/mono/config > "$out"
echo "$out"
