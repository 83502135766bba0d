#!/bin/sh
# Training step of the OCR trainer: in folder $1, tesseract writes $3.tr from image $2 and its box file.
cd "$1" && exec tesseract "$2" "$3" box.train
