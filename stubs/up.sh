# Sourced by start.sh and test.sh with a folder: builds the demo database there (demo.db) and
# starts the stand-in servers on it, stopped when the calling shell exits:
# SQL Server on 127.0.0.1:$TDS_PORT (default 14330).
stubs=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
python3 "$stubs/demo/build_demo_db.py" "$1/demo.db" || exit 1
python3 "$stubs/sqlserver/tds_server.py" "$1/demo.db" "${TDS_PORT:-14330}" &
stand_ins=($!)
trap 'kill "${stand_ins[@]}" 2>/dev/null' EXIT
for puerto in "${TDS_PORT:-14330}"; do
    for _ in $(seq 50); do (: <"/dev/tcp/127.0.0.1/$puerto") 2>/dev/null && break; sleep 0.2; done
done
