#!/usr/bin/env bash
# The test command: installs what is missing, starts MariaDB on 127.0.0.1, creates the databases
# from the schema, builds the solution and runs the xunit tests under mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
DB="${LOGISTICA_DB:-logistica_test}"

need=()
command -v mono >/dev/null || need+=(mono-devel)
command -v mysqld >/dev/null || need+=(mariadb-server)
command -v xvfb-run >/dev/null || need+=(xvfb xauth)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi

if ! mysqladmin ping -h 127.0.0.1 --silent 2>/dev/null; then
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld 2>/dev/null || true
  (mysqld_safe --bind-address=127.0.0.1 >/dev/null 2>&1 &)
  for _ in $(seq 1 60); do mysqladmin ping -h 127.0.0.1 --silent 2>/dev/null && break; sleep 1; done
fi

mysql -uroot <<SQL
CREATE USER IF NOT EXISTS 'logistica'@'localhost' IDENTIFIED BY 'logistica';
CREATE USER IF NOT EXISTS 'logistica'@'127.0.0.1' IDENTIFIED BY 'logistica';
GRANT ALL ON *.* TO 'logistica'@'localhost';
GRANT ALL ON *.* TO 'logistica'@'127.0.0.1';
SQL
# The program's database: created when missing, and made again when the schema has changed since.
hash=$(md5sum src/modEntities/schema.sql | cut -c1-32)
if [ "$(mysql -uroot -N -e "SELECT hash FROM logistica._esquema" 2>/dev/null)" != "$hash" ]; then
  mysql -uroot -e "DROP DATABASE IF EXISTS logistica; CREATE DATABASE logistica CHARACTER SET utf8mb4"
  mysql -uroot logistica < src/modEntities/schema.sql
  mysql -uroot logistica -e "CREATE TABLE _esquema (hash CHAR(32)); INSERT INTO _esquema VALUES ('$hash')"
fi

dotnet build modLogistica.sln -nologo -v q -clp:ErrorsOnly
RUNNER="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
# The users' culture (Argentina): day names, amounts and typed numbers as they see them.
export MONO_IOMAP=all LOGISTICA_DB="$DB" LANG=es_AR.UTF-8
set +e
# The tests run in the runner's own domain (-noappdomain): unloading a test domain finalizes the forms left
# undisposed (closed modal dialogs), which crashed Mono's libgdiplus before the summary was printed.
# Mono's libgdiplus now and then crashes natively (inside a form's constructor, or freeing a font while another
# is drawn), its crash report can hang and ignores SIGTERM (hence the timeout, which kills the whole run), and a slow Xvfb can leave the run without a display;
# a run that ends without its summary is run again on a new test database, up to three times.
for _ in 1 2 3; do
  mysql -uroot -e "DROP DATABASE IF EXISTS \`$DB\`; CREATE DATABASE \`$DB\` CHARACTER SET utf8mb4"
  mysql -uroot "$DB" < src/modEntities/schema.sql
  timeout -s KILL 600 xvfb-run -a mono "$RUNNER" tests/modLogistica.Tests/bin/Debug/net48/modLogistica.Tests.dll -noshadow -noappdomain -nologo "$@" 2>&1 | tee /tmp/xunit-$$.log
  rc=${PIPESTATUS[0]}
  grep -q "=== TEST EXECUTION SUMMARY ===" /tmp/xunit-$$.log && break
  echo "The test run ended without its summary (exit code $rc); running it again."
done
set -e
read -r t e f s < <(sed -nE 's/.*Total: ([0-9]+), Errors: ([0-9]+), Failed: ([0-9]+), Skipped: ([0-9]+).*/\1 \2 \3 \4/p' /tmp/xunit-$$.log | tail -1)
rm -f /tmp/xunit-$$.log
[ -n "${t:-}" ] || exit "$rc"
echo "$((t - f - s)) passed, $((f + e)) failed, $s skipped"
# The summary decides: a crash of the runtime after it has been printed doesn't fail the run.
[ "$((f + e))" -eq 0 ]
