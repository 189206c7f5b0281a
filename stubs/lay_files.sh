#!/usr/bin/env bash
# Lays into a program's working folder what the driver stand-in and the Help buttons look for there:
# the programming notes at the path the code names (MONO_IOMAP=all maps it below the working folder)
# and the driver's Network page window file (iNet_window_2.txt, see stubs/iNet32/iNet32.c).
set -e
stubs=$(cd "$(dirname "$0")" && pwd)
work=${1:?usage: lay_files.sh FOLDER}
notes="$work/c:/Program files/instruNet/Programming Interfaces/Visual Basic .Net"
mkdir -p "$notes"
cp "$stubs/Working with Visual BASIC .Net.txt" "$notes/"
[ -e "$work/iNet_window_2.txt" ] || cp "$stubs/iNet32/iNet_window_2.txt" "$work/"
