#!/usr/bin/env bash
# Writes a copy of Mono's config for the program and the tests to run with, and prints its path for
# MONO_CONFIG. The program's code is not changed. Two functions of MonoPosixHelper map to libc's abs,
# which returns its first argument, a file descriptor, and never fails:
# - set_signal: SerialPort.Open sets the DTR and RTS lines with ioctls that a pseudo-terminal refuses;
# - poll_serial: Mono's ReadExisting waits for data when none is buffered, where .NET's returns "" at
#   once; with it, a meter that stays silent (no ">" in a firmware upgrade) does not hang the program.
out=${TMPDIR:-/tmp}/pm215e-mono.config
entry='<dllentry dll="libc.so.6" name="set_signal" target="abs"/><dllentry dll="libc.so.6" name="poll_serial" target="abs"/>'
sed "s|^\(\s*\)<dllmap dll=\"MonoPosixHelper\"|\1<dllmap dll=\"MonoPosixHelper\">$entry</dllmap>\n&|" \
  /etc/mono/config > "$out"
echo "$out"
