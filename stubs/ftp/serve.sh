#!/bin/sh
# Stand-in for the program's download server (setting ServerFTP = ftp://127.0.0.1:2121/):
# an anonymous, read-only FTP server (Debian's python3-pyftpdlib) on 127.0.0.1:2121 serving
# served/, which make.py rebuilds from files/ at every start.
#   serve.sh start   build served/, start the server in the background, print its pid
#   serve.sh stop    stop the server started by "start"
here=$(cd "$(dirname "$0")" && pwd)
pidfile="$here/serve.pid"
case "$1" in
start)
    if [ -f "$pidfile" ] && kill -0 "$(cat "$pidfile")" 2>/dev/null; then
        echo "already running: pid $(cat "$pidfile")"; exit 0
    fi
    if /usr/bin/python3 -c "import socket; socket.create_connection(('127.0.0.1', 2121), 1)" 2>/dev/null; then
        echo "port 2121 is already taken by another process" >&2; exit 1
    fi
    /usr/bin/python3 "$here/make.py" >/dev/null || exit 1
    /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 2121 -d "$here/served" >"$here/serve.log" 2>&1 &
    echo $! >"$pidfile"
    # Waits until the port answers (at most 10 s).
    if /usr/bin/python3 -c "
import socket, time
for i in range(100):
    try:
        socket.create_connection(('127.0.0.1', 2121), 1).close(); break
    except OSError:
        time.sleep(0.1)
else:
    raise SystemExit(1)"; then
        cat "$pidfile"
    else
        rm -f "$pidfile"; cat "$here/serve.log" >&2; exit 1
    fi
    ;;
stop)
    if [ -f "$pidfile" ]; then
        kill "$(cat "$pidfile")" 2>/dev/null; rm -f "$pidfile"; echo "stopped"
    else
        echo "not running"
    fi
    ;;
*)
    echo "usage: $0 start|stop" >&2; exit 2
    ;;
esac
