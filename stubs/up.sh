# Sourced by start.sh and test.sh with a folder: builds the demo database there (demo.db) and
# starts the stand-in servers on it, logging to stand-ins.log there, stopped when the calling shell
# exits: SQL Server on 127.0.0.1:$TDS_PORT (default 14330), the web API on 127.0.0.1:$API_PORT
# (default 5080). Without a display it starts Xvfb on the first free number from :99, with the
# openbox window manager: windows then get title bars, and Form.ActiveForm finds the active one.
stubs=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
python3 "$stubs/demo/build_demo_db.py" "$1/demo.db" || exit 1
python3 "$stubs/sqlserver/tds_server.py" "$1/demo.db" "${TDS_PORT:-14330}" >>"$1/stand-ins.log" 2>&1 &
stand_ins=($!)
python3 "$stubs/webapi/api_server.py" "$1/demo.db" "${API_PORT:-5080}" >>"$1/stand-ins.log" 2>&1 &
stand_ins+=($!)
trap 'kill "${stand_ins[@]}" 2>/dev/null' EXIT
for puerto in "${TDS_PORT:-14330}" "${API_PORT:-5080}"; do
    for _ in $(seq 50); do (: <"/dev/tcp/127.0.0.1/$puerto") 2>/dev/null && break; sleep 0.2; done
done
if [ -z "${DISPLAY:-}" ]; then
    pantalla=99
    while [ -e "/tmp/.X11-unix/X$pantalla" ]; do pantalla=$((pantalla + 1)); done
    Xvfb ":$pantalla" -screen 0 1280x1024x24 >/dev/null 2>&1 &
    stand_ins+=($!)
    export DISPLAY=":$pantalla"
    for _ in $(seq 50); do [ -e "/tmp/.X11-unix/X$pantalla" ] && break; sleep 0.1; done
    openbox >/dev/null 2>&1 &
    stand_ins+=($!)
    echo "Virtual display: DISPLAY=$DISPLAY"
fi
