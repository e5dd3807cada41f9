#!/bin/sh
# Stand-in for the store handheld terminal (a device, not rebuilt here): it sends the given
# files as one YMODEM batch over a serial line, as the handheld does on its send key.
# socat makes a pseudo-terminal, linked as COM1 in FOLDER (Mono opens the port name "COM1"
# relative to the folder HTrcv is started from), and runs lrzsz's sb on the other end.
# Usage: stubs/handheld.sh FOLDER FILE... [+ FILE...]...    (ends when the last batch is sent)
# Each "+" starts the batch of the next terminal on the same line, sent when the program asks.
# With no FILE it only stays on the line, sending nothing, until it is stopped.
folder=$1; shift
if [ $# -eq 0 ]; then send="sleep 3600"; else send="sb -k -q $(echo "$*" | sed 's/ + / \&\& sb -k -q /g')"; fi
exec socat PTY,link="$folder/COM1",raw,echo=0 SYSTEM:"$send",pty,raw,echo=0
