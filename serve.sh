#!/bin/bash
# ./serve.sh       builds, prepares the database and serves the page until Ctrl-C.
# ./serve.sh test  builds, empties the database, serves the page and runs the tests against it.
# Either way it stops, at the end, only what it started.
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
RUN=/tmp/expense-host
PAGE=http://127.0.0.1:8080/ExpenseMaterial.aspx
export PATH=$ROOT/stubs:$PATH
mkdir -p $RUN
dotnet build src/App.vbproj -nologo -v q

pids=() db_started=
stop() {
    [ ${#pids[@]} -gt 0 ] && kill "${pids[@]}" 2>/dev/null && wait
    [ -n "$db_started" ] && service mariadb stop >/dev/null
    return 0
}
trap stop EXIT
trap 'exit 130' INT TERM

if ! mariadb-admin ping >/dev/null 2>&1; then
    service mariadb start >/dev/null
    db_started=1
fi
[ "${1:-}" = test ] && mariadb -e "DROP DATABASE IF EXISTS expense"
mariadb <<'SQL'
CREATE DATABASE IF NOT EXISTS expense CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'expense'@'localhost' IDENTIFIED BY 'expense';
GRANT ALL ON expense.* TO 'expense'@'localhost';
SQL
mariadb expense < src/App_Data/schema.sql

fastcgi-mono-server4 /applications=/:$ROOT/src/ /socket=tcp:127.0.0.1:9000 > $RUN/mono.log 2>&1 &
pids+=($!)
nginx -p $ROOT/ -c $ROOT/host/nginx.conf &
pids+=($!)
for try in $(seq 120); do
    (exec 3<>/dev/tcp/127.0.0.1/9000) 2>/dev/null && curl -sf -o /dev/null $PAGE && break
    kill -0 "${pids[@]}" || { cat $RUN/mono.log; exit 1; }
    sleep 1
done

if [ "${1:-}" = test ]; then
    status=0
    dotnet test tests/Tests.vbproj -nologo > $RUN/test.log 2>&1 || status=$?
    cat $RUN/test.log
    sed -n 's/.*Failed: *\([0-9]*\), Passed: *\([0-9]*\).*/\2 passed, \1 failed/p' $RUN/test.log
    exit $status
else
    echo "Serving $PAGE (Ctrl-C stops)"
    wait
fi
