#!/usr/bin/env bash
# Stands in for the Windows PC where InstallaHelpDesk is installed: lays the sample site out in a fresh work folder
# under the names Mono gives the program's C:\ paths, starts the program there and prints what its script recorded.
set -euo pipefail
repo=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$repo/src" -nologo -v q
work=$(mktemp -d)
cd "$work"
site='C:\PELSARA\InfoSql\ServerCamping\'
mkdir "$site"
cp "$repo/stubs/site/AziendaDefault.Txt" "${site}AziendaDefault.Txt"
cp "$repo/stubs/site/CampingDemo.udl" "${site}CampingDemo.udl"
script='C:\pelsara\HelpDesk\AssistenzaPELSARA.bat'
install -m 755 "$repo/stubs/AssistenzaPELSARA.bat" "$script"
# Process.Start runs C:\pelsara\HelpDesk\AssistenzaPELSARA.bat as /pelsara/HelpDesk/AssistenzaPELSARA.bat.
mkdir -p /pelsara/HelpDesk
ln -sf "$work/$script" /pelsara/HelpDesk/AssistenzaPELSARA.bat
exe="$repo/src/bin/Debug/net48/InstallaHelpDesk.exe"
if [ -n "${DISPLAY:-}" ]; then mono "$exe"; else xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" mono "$exe"; fi
echo "The help desk script recorded: $(cat AssistenzaPELSARA.log)"
