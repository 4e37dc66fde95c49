#!/usr/bin/env bash
# Stand-in for the dye house's printer, which these machines do not have: a CUPS queue "DyePro"
# that discards what it is sent, so that Mono's printing and print preview find a printer.
# Run as root; running it again is harmless.
set -euo pipefail
here="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
pgrep -x cupsd >/dev/null || cupsd
for _ in $(seq 1 40); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.5; done
lpstat -p DyePro >/dev/null 2>&1 || lpadmin -p DyePro -E -v file:/dev/null -P "$here/DyePro.ppd"
lpadmin -d DyePro
