#!/usr/bin/env bash
# Starts the program as a user starts it: the SQL Server stand-in on 127.0.0.1:14330 with the company's databases
# (made from src/Schema where they don't exist yet), the CUPS PDF printer where CUPS is installed, then ALLABEX.exe on
# Mono from the settings folder run/ (copied from src/Settings the first time), on the user's display or under Xvfb.
set -eo pipefail
cd "$(dirname "$0")"
dotnet build src/ALLABEX.vbproj -nologo -v q -clp:ErrorsOnly
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q -clp:ErrorsOnly
mkdir -p run/data
mkdir -p run/Attendance run/Backup run/Pictures/Staff
for f in src/Settings/*; do
    [ -e "run/$(basename "$f")" ] || cp "$f" run/
done
field() { sed -n "$1p" run/jewellers.txt | tr -d '\r' | cut -c13- | sed 's/ *$//'; }
company=$(field 1); server=$(field 12); port=${server##*,}; password=$(field 13)
first=$(date +%Y); [ "$(date +%-m)" -gt 3 ] || first=$((first - 1))
years=${first: -2}$(printf %02d $(( (first + 1) % 100 )))
# The stand-in runs in run/ beside the program, so the relative paths it is sent (BACKUPPATH "Backup") land there.
(cd run && exec mono ../stubs/SqlServer/bin/Debug/net48/SqlServer.exe "$port" data "$password" \
    "${company}MAIN=../src/Schema/Main.sql" "${company}${years}=../src/Schema/Tran.sql" \
    "${company}BK${years}=../src/Schema/Back.sql" "${company}Rep${years}=../src/Schema/Rep.sql") > run/sqlserver.log 2>&1 &
server_pid=$!
trap 'kill $server_pid 2>/dev/null' EXIT
until grep -q "^Ready" run/sqlserver.log; do kill -0 $server_pid || { cat run/sqlserver.log; exit 1; }; sleep 0.2; done
bash stubs/printer.sh
export FONTCONFIG_FILE=$PWD/stubs/Fonts/fonts.conf
cd run
export SKID=${SKID:-NODE0001} MONO_IOMAP=all LANG=en_GB.UTF-8
if [ -n "$DISPLAY" ]; then mono ../src/bin/Debug/net48/ALLABEX.exe; else xvfb-run -a -s "-screen 0 1280x1024x24" mono ../src/bin/Debug/net48/ALLABEX.exe; fi
