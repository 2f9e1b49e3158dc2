#!/usr/bin/env bash
# Starts the program on this machine with the stand-ins for what can't be had here: socat's pty
# pair for the serial line (stubs/ptyshim.c lets Mono open it), the sensor stand-in
# (stubs/SensorStub) on TCP, UDP and the pty, and Python's SMTP debugging server for the mails.
#   COM_LINK  the pty end the program opens, config.txt's COMPORT (default /tmp/wa4-com1)
#   READINGS  the stand-in's readings file (default stubs/readings.txt)
set -euo pipefail
cd "$(dirname "$0")"
COM_LINK=${COM_LINK:-/tmp/wa4-com1}
READINGS=$(realpath "${READINGS:-stubs/readings.txt}")
out=$PWD/src/bin/Debug/net48
dotnet build src -nologo -v q
dotnet build stubs/SensorStub -nologo -v q -o stubs/bin
gcc -shared -fPIC -O2 -o stubs/bin/ptyshim.so stubs/ptyshim.c -ldl
port=$(sed -n 's/^PORTNO://p' "$out/config.txt" | tr -d '\r')
mailport=$(sed -n 's/^Mail_Port://p' "$out/config.txt" | tr -d '\r')
trap 'kill $(jobs -p) 2>/dev/null' EXIT
socat pty,raw,echo=0,link="$COM_LINK" pty,raw,echo=0,link="$COM_LINK-sensor" &
sleep 1
mono stubs/bin/SensorStub.exe "$port" "$COM_LINK-sensor" "$READINGS" > "$out/sensor.log" &
python3 -u -m smtpd -n -c DebuggingServer "127.0.0.1:$mailport" > "$out/mail.log" 2>&1 &
shim=$PWD/stubs/bin/ptyshim.so
cd "$out"
run=(mono WindowsApplication4.exe)
[ -n "${DISPLAY:-}" ] || run=(xvfb-run -a -s "-screen 0 1800x1200x24 -noreset" "${run[@]}")
MONO_IOMAP=all LD_PRELOAD=$shim "${run[@]}" < /dev/null
