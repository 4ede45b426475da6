#!/usr/bin/env bash
# Starts the program with the stand-ins of stubs/ (host, reader, Zebra printer on a pseudo-terminal, SQL Server),
# after writing the user settings that point the program at them on 127.0.0.1.
# Optional: ADMIN_PASSWORD (the options dialog's admin password), SQL_PASSWORD (default "secret").
set -eu
cd "$(dirname "$0")/.."
run() { mono "stubs/$1/bin/Debug/net48/$2.exe" "${@:3}" & }
run host HostStandIn --items stubs/host/items.csv
run reader ReaderStandIn --tags stubs/reader/tags.txt
run printer PrinterStandIn 9100
run sql SqlStandIn --port 1433 --user stationuser --password "${SQL_PASSWORD:-secret}"
trap 'kill $(jobs -p) 2>/dev/null' EXIT
sleep 2
socat pty,raw,echo=0,link=/tmp/zebra tcp:127.0.0.1:9100 &

# Mono keeps user settings in <data home>/<company>/<exe>_Url_<sha1 of the exe's URL>/user.config.
exe=$(readlink -f src/bin/Debug/net48/CabineTRACKPrinterPortal.exe)
dir=${XDG_DATA_HOME:-$HOME/.local/share}/CabineTRACK_Printer_Portal/CabineTRACKPrinterPortal.exe_Url_$(printf 'file://%s' "$exe" | sha1sum | cut -c1-40)
setting() { printf '      <setting name="%s" serializeAs="String">\n        <value>%s</value>\n      </setting>\n' "$1" "$2"; }
mkdir -p "$dir"
{
  printf '<?xml version="1.0" encoding="utf-8"?>\n<configuration>\n  <userSettings>\n    <CabineTRACK_Printer_Portal.My.MySettings>\n'
  setting HostIPAddress 127.0.0.1
  setting ReaderIPAdrs 127.0.0.1
  setting Zebra_Com /tmp/zebra
  setting HostDBConnectionString "Data Source=127.0.0.1,1433;Initial Catalog=CALVENEXSnapshot;User Id=stationuser;Password=${SQL_PASSWORD:-secret};"
  setting ItemNumberFileLocation "$PWD/stubs/host/items.csv"
  if [ -n "${ADMIN_PASSWORD:-}" ]; then
    setting AdminPassword "$(printf '%s' "$ADMIN_PASSWORD" | iconv -t UTF-16LE | openssl md5 -binary | base64)"
  fi
  printf '    </CabineTRACK_Printer_Portal.My.MySettings>\n  </userSettings>\n</configuration>\n'
} > "$dir/user.config"

if [ -n "${DISPLAY:-}" ]; then mono "$exe"; else xvfb-run -a mono "$exe"; fi
