#!/usr/bin/env bash
# Starts the stand-ins that ixnovia and LORDARO need, and waits until each answers:
#   Xvfb on :99 (only when no DISPLAY is set; no window manager), cupsd with the CUPS-PDF queue LNXTICKET (the Windows
#   printer's stand-in; PDFs land in $HOME/PDF), the FTP server (Debian's pyftpdlib) on 127.0.0.1:2121
#   and the stand-in web server (StubServer) on 127.0.0.1:8765.
# Both servers work on copies in $LNX_STUBS (default /tmp/lnx-stubs), so runs never change tracked
# files: data.xml there is the server's data, ftp/ there the FTP folder.
# `bash stubs/start.sh stop` stops what it started.
set -u
here=$(cd "$(dirname "$0")" && pwd)
run=${LNX_STUBS:-/tmp/lnx-stubs}

stop() {
  [ -f "$run/pids" ] || return 0
  while read -r pid; do
    kill "$pid" 2>/dev/null
    for _ in $(seq 1 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.1; done
  done < "$run/pids"
  rm -f "$run/pids"
}
if [ "${1:-}" = stop ]; then stop; exit 0; fi

waitfor() { # what, command
  for _ in $(seq 1 60); do eval "$2" >/dev/null 2>&1 && return 0; sleep 0.5; done
  echo "start.sh: $1 does not answer" >&2; exit 1
}
port() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }

stop
mkdir -p "$run/ftp" "$HOME/PDF"
cp "$here/data.xml" "$run/data.xml"
cp "$here"/ftp/* "$run/ftp/"

if [ -z "${DISPLAY:-}" ] && ! pgrep -f "Xvfb :99" >/dev/null; then
  rm -f /tmp/.X11-unix/X99 /tmp/.X99-lock
  Xvfb :99 -screen 0 1024x768x24 -nolisten tcp -noreset >"$run/xvfb.log" 2>&1 &
  echo $! >> "$run/pids"
fi
# A client must get in, not just find the socket: a test process that cannot open the display fails whole.
waitfor "X display ${DISPLAY:-:99}" "DISPLAY=${DISPLAY:-:99} xdpyinfo"

if ! lpstat -r 2>/dev/null | grep -q 'is running'; then
  cupsd
  waitfor cupsd "lpstat -r | grep -q 'is running'"
  pgrep -x cupsd >> "$run/pids"
fi
lpadmin -p LNXTICKET -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E 2>/dev/null

/usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 2121 -u lnxftp -P ftp2021 -d "$run/ftp" -w >"$run/ftp.log" 2>&1 &
echo $! >> "$run/pids"
waitfor "FTP server" "port 2121"

server="$here/StubServer/bin/Debug/net48/StubServer.exe"
[ -f "$server" ] || dotnet build "$here/StubServer/StubServer.vbproj" -v q -nologo >&2 || exit 1
mono "$server" 8765 "$run/data.xml" "$run/ftp" >"$run/server.log" 2>&1 &
echo $! >> "$run/pids"
waitfor "stand-in web server" "port 8765"
echo "stand-ins running; data in $run"
