#!/usr/bin/env bash
# Builds everything and runs every test of MelviTor, JaltaTor and DalriLix under Mono, with the
# services they need (services.sh), a CUPS PDF printer and Xvfb when no DISPLAY is set; ends with
# a line "N passed, N failed".
set -u
here=$(cd "$(dirname "$0")" && pwd)
if [ -z "${DISPLAY:-}" ]; then
  displayfile=$(mktemp)
  Xvfb -displayfd 5 -screen 0 1280x1024x24 5>"$displayfile" 2>/dev/null & xvfb=$!
  trap 'kill $xvfb' EXIT
  until [ -s "$displayfile" ]; do sleep 0.1; done
  export DISPLAY=:$(cat "$displayfile")
fi
dotnet build "$here/DalriLix.sln" -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
source "$here/services.sh"
pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
for _ in $(seq 50); do lpstat -r >/dev/null 2>&1 && break; sleep 0.2; done
lpstat -d 2>/dev/null | grep -q PDF || { lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null; lpadmin -d PDF; }
export MONO_IOMAP=all LANG=ca_ES.UTF-8 LC_NUMERIC=C
runner=${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
passed=0; failed=0
for t in MelviTor/tests/bin/Debug/net48/MelviTor.Tests.dll JaltaTor/tests/bin/Debug/net48/JaltaTor.Tests.dll DalriLix/tests/bin/Debug/net48/DalriLix.Tests.dll; do
  out=$(mono "$runner" "$here/$t" < /dev/null 2>&1 | grep -v -E "Gtk-WARNING|fallback 'C' locale|X locale modifiers")
  echo "$out"
  line=$(echo "$out" | grep -E "Total: [0-9]+, Errors" | tail -1)
  if [ -z "$line" ]; then echo "$t: the runner gave no summary"; failed=$((failed + 1)); continue; fi
  n() { echo "$line" | sed -E "s/.*$1: ([0-9]+).*/\1/"; }
  passed=$((passed + $(n Total) - $(n Errors) - $(n Failed) - $(n Skipped)))
  failed=$((failed + $(n Errors) + $(n Failed)))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
