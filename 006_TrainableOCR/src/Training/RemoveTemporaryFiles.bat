#!/bin/sh
# Training step of the OCR trainer: in folder $1, deletes file $2.
cd "$1" && exec rm -f -- "$2"
