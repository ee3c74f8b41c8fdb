#!/usr/bin/env bash
# Builds the locale the program needs: Polish, with windows-1250 as Encoding.Default (mono takes
# it from the locale's charset), so each device frame byte stays one byte. Needs root the first time.
set -e
if ! locale -a 2>/dev/null | grep -qx 'pl_PL.windows1250'; then
  cs=$(mktemp)
  zcat /usr/share/i18n/charmaps/CP1250.gz | sed 's/^<code_set_name> CP1250/<code_set_name> windows-1250/' > "$cs"
  localedef -i pl_PL -f "$cs" pl_PL.windows1250 || [ $? -eq 1 ]
  rm -f "$cs"
fi
