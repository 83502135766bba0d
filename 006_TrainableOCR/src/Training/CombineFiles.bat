#!/bin/sh
# Training step of the OCR trainer: in folder $1, combines the custom.* files into custom.traineddata.
cd "$1" && exec combine_tessdata custom.
