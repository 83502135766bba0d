#!/bin/sh
# Training step of the OCR trainer: in folder $1, writes inttemp, pffmtable, shapetable and custom.unicharset
# from the .tr files that follow; each file's font is its name without ".tr" (UnknownFont1.e_0.tr -> UnknownFont1.e_0).
cd "$1" && shift || exit 1
for tr in "$@"; do echo "${tr%.tr} 0 0 0 0 0"; done > font_properties
mftraining -F font_properties -U unicharset -O custom.unicharset "$@"
status=$?
rm -f font_properties
exit $status
