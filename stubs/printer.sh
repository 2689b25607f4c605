#!/usr/bin/env bash
# Stand-in printer: a CUPS raw queue named Raw that prints to /dev/null, made the default.
# Mono's printing needs one installed printer, else the print preview draws no page.
set -e
grep -q '^FileDevice Yes' /etc/cups/cups-files.conf || echo 'FileDevice Yes' >> /etc/cups/cups-files.conf
if ! lpstat -r 2>/dev/null | grep -q 'is running'; then
  (cupsd -f >/dev/null 2>&1 &)
  for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q 'is running' && break; sleep 0.2; done
fi
lpstat -p Raw >/dev/null 2>&1 || lpadmin -p Raw -E -v file:///dev/null
lpadmin -d Raw
