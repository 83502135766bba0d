#!/bin/sh
# Training step of the OCR trainer: in folder $1, writes normproto from the .tr files that follow.
cd "$1" && shift && exec cntraining "$@"
