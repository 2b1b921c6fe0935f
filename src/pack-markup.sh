#!/usr/bin/env bash
# Packs the page's static markup ($1) into the Win32 resource file ($2) that ReadStringResource reads:
# an empty resource header, then RCDATA (10) named 101, language 0, its data padded to 4 bytes.
set -e
n=$(stat -c %s "$1")
le() { for s in 0 8 16 24; do printf "\\x$(printf %02x $(($1 >> s & 255)))"; done; }
{ for v in 0 32 65535 65535 0 0 0 0 "$n" 32 720895 6684671 0 48 0 0; do le "$v"; done
  cat "$1"; head -c $(((4 - n % 4) % 4)) /dev/zero; } >"$2"
