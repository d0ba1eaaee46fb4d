#!/usr/bin/env bash
# Installs the Debian packages that a new machine lacks to build, run and test both programs:
# Mono (runs the net48 programs), Xvfb (their screen), xdpyinfo (start.sh waits on the screen with it),
# CUPS with CUPS-PDF (the printer's stand-in), pyftpdlib (the FTP stand-in) and poppler-utils (the
# tests read the printed PDF).
# The .NET SDK (build) and Mono's Microsoft.VisualBasic come with this kind of machine.
set -eu
need=()
for p in mono-devel libgdiplus xvfb x11-utils cups printer-driver-cups-pdf python3-pyftpdlib poppler-utils; do
  dpkg -s "$p" >/dev/null 2>&1 || need+=("$p")
done
if [ ${#need[@]} -gt 0 ]; then
  timeout 600 apt-get update -qq
  DEBIAN_FRONTEND=noninteractive timeout 1800 apt-get install -y -qq --no-install-recommends "${need[@]}"
fi
ls /usr/lib/mono/gac/Microsoft.VisualBasic/*/Microsoft.VisualBasic.dll >/dev/null 2>&1 ||
  echo "install.sh: Mono has no Microsoft.VisualBasic.dll in its GAC; the programs will not start" >&2
