#!/usr/bin/env bash
# Starts the local Firebird 3 server if it is not running, sets the known SYSDBA password, makes
# the DVSBSA login (the SQL Server login the code connects with) with the same password, registers
# the database aliases and creates the databases from the schema in this folder:
#   DVSB (alias ZenriMex too): the suite's database, created when missing (re-created with --fresh),
#     in Firebird's data folder or where its aliases point (the server manager's data folder);
#   DVSBTEST: the tests' database, re-created on every run.
# Needs root (it writes /etc/firebird/3.0). DB_PASSWORD overrides the password (default masterkey).
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
pw=${DB_PASSWORD:-masterkey}
conf=/etc/firebird/3.0
data=/var/lib/firebird/3.0/data
fresh=0; [ "${1:-}" = "--fresh" ] && fresh=1

up() { (exec 3<>/dev/tcp/127.0.0.1/3050) 2>/dev/null; }
if ! up; then
  setsid /usr/sbin/firebird </dev/null >/dev/null 2>&1 &
  for _ in $(seq 100); do up && break; sleep 0.2; done
  up || { echo "setup.sh: the Firebird server did not start" >&2; exit 1; }
fi

# SYSDBA: the known password, changed from the package's random one where needed.
if ! gsec -user SYSDBA -password "$pw" -display SYSDBA >/dev/null 2>&1; then
  old=$(sed -n 's/^ISC_PASSWORD="\{0,1\}\([^"]*\)"\{0,1\}$/\1/p' "$conf/SYSDBA.password")
  gsec -user SYSDBA -password "$old" -modify SYSDBA -pw "$pw"
  sed -i "s/^ISC_PASSWORD=.*/ISC_PASSWORD=\"$pw\"/" "$conf/SYSDBA.password"
fi
if gsec -user SYSDBA -password "$pw" -display DVSBSA 2>/dev/null | grep -q DVSBSA; then
  gsec -user SYSDBA -password "$pw" -modify DVSBSA -pw "$pw"
else
  gsec -user SYSDBA -password "$pw" -add DVSBSA -pw "$pw"
fi
# DVSBSA creates the databases, so it owns them and every object in them; granting that right
# needs a connection to some database, here a scratch one.
printf "CREATE DATABASE 'localhost:%s' USER 'SYSDBA' PASSWORD '%s';\nGRANT CREATE DATABASE TO USER DVSBSA;\nCOMMIT;\n" \
  "$data/grant.tmp.fdb" "$pw" | isql-fb -q -bail
rm -f "$data/grant.tmp.fdb"

# Aliases: DVSB and ZenriMex (015/016 connect with Database=ZenriMex) are one file.
for a in "DVSB = $data/dvsb.fdb" "ZenriMex = $data/dvsb.fdb" "DVSBTEST = $data/dvsbtest.fdb"; do
  grep -qi "^${a%% *} *=" "$conf/databases.conf" || echo "$a" >>"$conf/databases.conf"
done

isql() { isql-fb -q -bail -ch UTF8 -user DVSBSA -password "$pw" "$@"; }

# Runs each file once in the given order; files that fail (one object needing another that
# comes later) are tried again while any of them succeeds.
run_files() {
  local db=$1; shift
  local todo=("$@") left=() last err
  while [ ${#todo[@]} -gt 0 ]; do
    left=()
    for f in "${todo[@]}"; do
      if ! err=$(isql "localhost:$db" -i "$f" 2>&1) || [ -n "$err" ]; then left+=("$f"); last="$f: $err"; fi
    done
    if [ ${#left[@]} -eq ${#todo[@]} ]; then echo "setup.sh: $last" >&2; return 1; fi
    todo=("${left[@]}")
  done
}

create() {
  local alias=$1 file=$2
  mkdir -p "$(dirname "$file")"
  rm -f "$file"
  echo "CREATE DATABASE 'localhost:$file' USER 'DVSBSA' PASSWORD '$pw' PAGE_SIZE 16384 DEFAULT CHARACTER SET UTF8 COLLATION UNICODE_CI;" \
    | isql-fb -q -bail
  shopt -s nullglob
  run_files "$alias" "$here"/domains/*.sql
  run_files "$alias" "$here"/tables/*.sql
  run_files "$alias" "$here"/functions/*.sql "$here"/procedures/*.sql
  run_files "$alias" "$here"/seed/*.sql
  shopt -u nullglob
}

# DVSB is the file its alias names: the server manager's start moves it into its data folder's Tab.
dvsb=$(sed -n 's/^DVSB *= *//p' "$conf/databases.conf")
if [ $fresh = 1 ] || [ ! -f "$dvsb" ]; then create DVSB "$dvsb"; fi
create DVSBTEST "$data/dvsbtest.fdb"
echo "setup.sh: Firebird on localhost:3050, databases DVSB (ZenriMex) and DVSBTEST, logins SYSDBA and DVSBSA"
