#!/usr/bin/env bash
# Stand-in for the dye house's printer, which these machines do not have: a CUPS queue "DyePro"
# that completes each job it is sent and discards the page, so that Mono's printing and print
# preview find a printer.
# Run as root; running it again is harmless.
set -euo pipefail
here="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
pgrep -x cupsd >/dev/null || cupsd
for _ in $(seq 1 40); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.5; done
# Also brings a queue made by an earlier start.sh up to date with the PPD.
lpadmin -p DyePro -E -v file:/dev/null -P "$here/DyePro.ppd"
lpadmin -d DyePro
