#!/usr/bin/env bash
# Stand-in printers for tests: starts cupsd when it isn't running and adds two queues on
# file:///dev/null (nothing is ever sent anywhere): StubColor (colour, duplex, collate, three
# trays) and StubMono (monochrome, one tray). Needs cups and cups-client.
set -e
here=$(cd "$(dirname "$0")" && pwd)
if ! grep -q '^FileDevice Yes' /etc/cups/cups-files.conf; then
  echo 'FileDevice Yes' >> /etc/cups/cups-files.conf
  pkill -x cupsd && sleep 1 || true   # a running cupsd reads the setting only when it starts
fi
if ! lpstat -r 2>/dev/null | grep -q 'is running'; then
  /usr/sbin/cupsd
  for i in $(seq 1 50); do lpstat -r 2>/dev/null | grep -q 'is running' && break; sleep 0.2; done
fi
for q in StubColor StubMono; do
  lpadmin -p "$q" -E -v file:///dev/null -P "$here/$q.ppd"
done
lpadmin -d StubColor
lpstat -p
