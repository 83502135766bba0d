#!/bin/sh
# Training step of the OCR trainer: in folder $1, renames file $2 to $3 (replacing $3).
cd "$1" && exec mv -f -- "$2" "$3"
