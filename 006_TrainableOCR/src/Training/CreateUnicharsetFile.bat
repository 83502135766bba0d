#!/bin/sh
# Training step of the OCR trainer: in folder $1, writes "unicharset" from the box files that follow.
cd "$1" && shift && exec unicharset_extractor "$@"
