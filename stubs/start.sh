#!/usr/bin/env bash
# Starts Telvevik Adblocker with its stand-ins: builds it into run/, seeds run/'s hosts stand-in
# (C:/Windows/System32/drivers/etc/hosts under MONO_IOMAP=all) from stubs/hosts, serves stubs/server
# on 127.0.0.1 as the update and list servers, points the program at them and runs it there.
set -e
cd "$(dirname "$0")/.."
port=${PORT:-8765}
dotnet build src -o run -v q -nologo
dotnet build stubs/setup -o run/setup -v q -nologo
cp run/setup/telvevik-adblocker-setup.exe stubs/server/download/
mkdir -p "run/C:/Windows/System32/drivers/etc"
[ -f "run/C:/Windows/System32/drivers/etc/hosts" ] || cp stubs/hosts "run/C:/Windows/System32/drivers/etc/hosts"
cat > run/adblocker.exe.config <<XML
<?xml version="1.0" encoding="utf-8"?>
<configuration>
  <configSections>
    <sectionGroup name="applicationSettings" type="System.Configuration.ApplicationSettingsGroup, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089">
      <section name="adblocker.My.MySettings" type="System.Configuration.ClientSettingsSection, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089" />
    </sectionGroup>
  </configSections>
  <applicationSettings>
    <adblocker.My.MySettings>
      <setting name="updateserver" serializeAs="String"><value>http://127.0.0.1:$port/download/</value></setting>
      <setting name="listserver" serializeAs="String"><value>http://127.0.0.1:$port/</value></setting>
    </adblocker.My.MySettings>
  </applicationSettings>
</configuration>
XML
python3 -m http.server --bind 127.0.0.1 "$port" --directory stubs/server > run/server.log 2>&1 &
server=$!
trap 'kill $server' EXIT
sleep 1
cd run
export MONO_IOMAP=all XDG_CONFIG_HOME="$PWD/config" XDG_DATA_HOME="$PWD/config"
if [ -n "$DISPLAY" ]; then mono adblocker.exe; else xvfb-run -a mono adblocker.exe; fi
