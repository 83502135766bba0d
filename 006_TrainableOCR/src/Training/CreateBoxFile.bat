#!/bin/sh
# Training step of the OCR trainer: in folder $1, tesseract writes the box file $3.box of image $2.
cd "$1" && exec tesseract "$2" "$3" batch.nochop makebox
