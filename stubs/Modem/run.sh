#!/usr/bin/env bash
# Starts the three GSM modem stand-ins (Modem.exe) behind socat pseudo-terminals, for running and
# testing FenveTo on a machine with no modems. It builds nothing: build first with
#   dotnet build stubs/Modem/Modem.vbproj
#
# Usage: stubs/Modem/run.sh <dir>
#   <dir>  the folder FenveTo.exe runs from. The links <dir>/COM4, COM3, COM2 are made there.
#          Incoming SMS: drop files into <dir>/inbox/M, V, E (first line sender, then the body;
#          see Modem.vb). Logs: <dir>/modem-COMn.log. Process ids: <dir>/modems.pid
#          (stop them with: kill $(cat <dir>/modems.pid)).
#   MODEM_EXE  overrides the path of Modem.exe (default: bin/Debug/net48/Modem.exe next to this script).
#
# The modems (set FenveTo's todaysarch to manual COM numbers 4/3/2 and its charge passwords to these PINs):
#   COM4  Mobinil   IMSI 60201…  IMEI 358000000000001  PIN 1234  balance 500 EGP   inbox <dir>/inbox/M
#   COM3  Vodafone  IMSI 60202…  IMEI 358000000000002  PIN 5678  balance 1000 EGP  inbox <dir>/inbox/V
#   COM2  Etisalat  IMSI 60203…  IMEI 358000000000003  PIN 4321  balance 800 EGP   inbox <dir>/inbox/E
# PINs are 4 characters: FenveTo stores passwords with Encode7Bit, which round-trips only 4-7 characters.
# Paths must not contain spaces, commas or colons (socat's address syntax).
set -euo pipefail

dir=${1:?usage: run.sh <folder where FenveTo.exe runs>}
dir=$(cd "$dir" && pwd)
here=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
exe=${MODEM_EXE:-$here/bin/Debug/net48/Modem.exe}
[ -f "$exe" ] || { echo "run.sh: $exe not found; run: dotnet build stubs/Modem/Modem.vbproj" >&2; exit 1; }

# SerialPort.Open on a pty needs MonoPosixHelper's set_signal sent to libc's abs (shared/GUIDE.md);
# poll_serial sent there too makes ReadExisting on an empty port return "" at once, as on Windows,
# instead of waiting for the next byte. Mono reads this file when it starts (tests/run.sh copies it).
cfg=$HOME/.mono/config
if [ ! -f "$cfg" ]; then
  mkdir -p "$HOME/.mono"
  cat > "$cfg" <<'EOF'
<configuration>
	<dllmap dll="MonoPosixHelper">
		<dllentry dll="libc.so.6" name="set_signal" target="abs"/>
		<dllentry dll="libc.so.6" name="poll_serial" target="abs"/>
	</dllmap>
	<dllmap dll="MonoPosixHelper" target="$mono_libdir/libMonoPosixHelper.so" os="!windows" />
</configuration>
EOF
elif ! grep -q 'name="poll_serial"' "$cfg"; then
  echo "run.sh: warning: $cfg exists without the set_signal/poll_serial dllmap; SerialPort on a pty will fail or hang" >&2
fi

: > "$dir/modems.pid"
start() { # port carrier imei pin balance inbox
  local port=$1
  mkdir -p "$dir/inbox/$6"
  rm -f "$dir/$port"
  socat PTY,link="$dir/$port",raw,echo=0 \
    EXEC:"mono $exe --carrier $2 --imei $3 --pin $4 --balance $5 --inbox $dir/inbox/$6" \
    </dev/null 2>>"$dir/modem-$port.log" &
  echo $! >> "$dir/modems.pid"
}

start COM4 60201 358000000000001 1234 500 M
start COM3 60202 358000000000002 5678 1000 V
start COM2 60203 358000000000003 4321 800 E

for _ in $(seq 100); do
  [ -e "$dir/COM4" ] && [ -e "$dir/COM3" ] && [ -e "$dir/COM2" ] && { echo "modems ready: $dir/COM4 COM3 COM2"; exit 0; }
  sleep 0.1
done
echo "run.sh: the COM links did not appear; see $dir/modem-COM*.log" >&2
exit 1
