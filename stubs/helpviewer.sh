#!/bin/sh
# Stand-in for a CHM help viewer. Mono's Help.ShowHelp starts the program named by
# MONO_HELP_VIEWER with the help file's path; this machine has no CHM viewer, so this
# script only reports the file it was asked to show and whether that file exists.
# Its lines go to standard output, or are added to the file named by HELPVIEWER_LOG.
for f in "$@"; do
    if [ -e "$f" ]; then state="exists"; else state="not found"; fi
    printf "help viewer stand-in: %s (%s)\n" "$f" "$state" >> "${HELPVIEWER_LOG:-/dev/stdout}"
done
