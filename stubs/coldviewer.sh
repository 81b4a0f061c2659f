#!/bin/sh
# Stand-in for the archive (COLD) viewer that frmcoldview starts: it only appends the command
# line it was started with to $COLDVIEWER_LOG (default /tmp/coldviewer.log).
echo "$*" >> "${COLDVIEWER_LOG:-/tmp/coldviewer.log}"
