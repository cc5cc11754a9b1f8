#!/usr/bin/env bash
# Serial line for running MelsaNia here: a pseudo-terminal pair (socat) whose one end is <link>, for
# the program, and whose other end (/tmp/elmenia-<name of link>) is served by the ELMENIA stand-in
# in stubs/ElmeniaMeter with one meter per address.
#   bash stubs/serial-line.sh [link] [address ...]   start (default /dev/ttyACM0, addresses 11 12 13 14)
#   bash stubs/serial-line.sh stop [link]            end that line's socat and stand-in
# Lines on different links can run side by side. Start prints "export MONO_CONFIG=<file>": the
# program must run with that Mono config, which lets SerialPort open a pty.
set -eu
here=$(cd "$(dirname "$0")" && pwd)

if [ "${1:-}" = stop ]; then
  link=${2:-/dev/ttyACM0}
  pidfile=/tmp/elmenia-$(basename "$link").pids
  if [ -f "$pidfile" ]; then
    for pid in $(cat "$pidfile"); do kill "$pid" 2>/dev/null || true; done
    rm -f "$pidfile"
    for _ in $(seq 30); do [ -e "$link" ] || break; sleep 0.1; done
  fi
  exit 0
fi

link=${1:-/dev/ttyACM0}
[ $# -gt 0 ] && shift
[ $# -gt 0 ] || set -- 11 12 13 14
name=$(basename "$link")
if [ "$name" = ttyS0 ]; then echo "refusing $link: it is the console" >&2; exit 2; fi
end=/tmp/elmenia-$name
pidfile=/tmp/elmenia-$name.pids
config=/tmp/elmenia-mono-config
exe=$here/ElmeniaMeter/bin/Release/net48/ElmeniaMeter.exe

[ -f "$pidfile" ] && bash "$0" stop "$link"
if [ -e "$link" ]; then echo "$link exists already (not started by this script?)" >&2; exit 1; fi
( flock 9; dotnet build "$here/ElmeniaMeter" -c Release -v q -clp:ErrorsOnly >&2 ) 9> /tmp/elmenia-build.lock

# /etc/mono/config with set_signal (DTR/RTS, an ioctl a pty refuses) of MonoPosixHelper mapped to
# isatty; every other MonoPosixHelper function stays where it was (Mono reads the later line first).
tmp=$(mktemp /tmp/elmenia-mono-config.XXXXXX)
while IFS= read -r l; do
  if [[ $l == *'dll="MonoPosixHelper"'* ]]; then
    printf '\t<dllmap dll="MonoPosixHelper">\n\t\t<dllentry dll="libc.so.6" name="set_signal" target="isatty"/>\n\t</dllmap>\n%s\n' "$l"
  else
    printf '%s\n' "$l"
  fi
done < /etc/mono/config > "$tmp"
chmod 644 "$tmp"
mv -f "$tmp" "$config"

nohup socat pty,raw,echo=0,link="$link" pty,raw,echo=0,link="$end" > "/tmp/elmenia-$name.socat.log" 2>&1 &
echo $! > "$pidfile"
for _ in $(seq 50); do [ -e "$link" ] && [ -e "$end" ] && break; sleep 0.1; done
if ! [ -e "$link" ] || ! [ -e "$end" ]; then echo "socat did not make $link" >&2; bash "$0" stop "$link"; exit 1; fi

nohup mono "$exe" "$end" "$@" > "/tmp/elmenia-$name.log" 2>&1 &
meter=$!
echo "$meter" >> "$pidfile"
pty=$(readlink -f "$end")
for _ in $(seq 100); do
  ls -l "/proc/$meter/fd" 2>/dev/null | grep -q -- "-> $pty\$" && break
  sleep 0.1
done
echo "line $link <-> $end, meters $*, pids $(tr '\n' ' ' < "$pidfile")" >&2
echo "export MONO_CONFIG=$config"
