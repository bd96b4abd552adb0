#!/usr/bin/env bash
# Writes the page's literal text ($1) as a Win32 .res file ($2): an empty entry, then RCDATA named 101.
set -e
text=$1 out=$2
size=$(stat -c %s "$text")
[ "$size" -eq 33558 ] || { echo "$text is $size bytes, the designer reads 33558" >&2; exit 1; }
u32() { printf '\\x%02x\\x%02x\\x%02x\\x%02x' $(($1 & 255)) $(($1 >> 8 & 255)) $(($1 >> 16 & 255)) $(($1 >> 24 & 255)); }
{
  printf "$(u32 0)$(u32 32)\xff\xff\x00\x00\xff\xff\x00\x00$(u32 0)$(u32 0)$(u32 0)$(u32 0)"
  printf "$(u32 "$size")$(u32 32)\xff\xff\x0a\x00\xff\xff\x65\x00$(u32 0)\x30\x00\x09\x04$(u32 0)$(u32 0)"
  cat "$text"
  printf '\x00\x00'
} > "$out"
