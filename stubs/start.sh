#!/bin/bash
# Starts the servers that stand in for the program's outside world, all on 127.0.0.1:
#   the mail web-service stand-in (MailService.exe, also the HTTP proxy for www.google.com and the error-report service),
#   Debian's pyftpdlib (FTP, user ftpuser / FTP_PASSWORD) and Debian's aiosmtpd (SMTP).
# Then runs the command given as arguments with MONO_IOMAP=all and http_proxy pointed at the stand-in, and stops the
# servers when it ends. Without arguments the servers run until Ctrl-C.
# Usage: stubs/start.sh [command...]      e.g. stubs/start.sh 004_WelreLix/src/bin/Debug/net48/App.exe
# Env: RUN_DIR (run folder holding the FTP root, default /tmp/mail-stubs-run), WS_PORT (8085), FTP_PORT (2121), SMTP_PORT (2525),
#      SEED (the stand-in's seed file, default MailService/seed.xml; another version there forces the update).
HERE=$(cd "$(dirname "$0")" && pwd)
RUN_DIR=${RUN_DIR:-/tmp/mail-stubs-run}
WS_PORT=${WS_PORT:-8085}
FTP_PORT=${FTP_PORT:-2121}
SMTP_PORT=${SMTP_PORT:-2525}
SEED=${SEED:-$HERE/MailService/seed.xml}
ROOT=$RUN_DIR/ftproot
EXE=$HERE/MailService/bin/Debug/net48/MailService.exe

mkdir -p "$ROOT/PendingUploads" "$ROOT/debug"
if [ ! -f "$ROOT/debug/debug.exe" ]; then
	# placeholder for the update program served over FTP as debug\debug.exe: a .NET program that does nothing, which
	# mono starts after the download (a script would not start: the downloaded copy has no execute bit)
	echo 'class Update { static void Main() { } }' > "$RUN_DIR/debug.cs"
	mcs -out:"$ROOT/debug/debug.exe" "$RUN_DIR/debug.cs" || exit 1
fi
if [ ! -f "$EXE" ]; then
	dotnet build "$HERE/MailService/MailService.csproj" -c Debug || exit 1
fi

PIDS=()
stop() {
	for p in "${PIDS[@]}"; do kill "$p" 2>/dev/null; done
	wait 2>/dev/null
}
trap stop EXIT
trap 'exit 130' INT TERM

mono "$EXE" "$WS_PORT" "$ROOT" "$SEED" > "$RUN_DIR/mailservice.log" 2>&1 & PIDS+=($!)
/usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p "$FTP_PORT" -w -d "$ROOT" -u ftpuser -P FTP_PASSWORD > "$RUN_DIR/ftp.log" 2>&1 & PIDS+=($!)
/usr/bin/python3 -m aiosmtpd -n -l "127.0.0.1:$SMTP_PORT" > "$RUN_DIR/smtp.log" 2>&1 & PIDS+=($!)

for port in "$WS_PORT" "$FTP_PORT" "$SMTP_PORT"; do
	for i in $(seq 100); do
		(exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null && break
		if [ "$i" = 100 ]; then echo "start.sh: nothing answers on port $port (logs in $RUN_DIR)" >&2; exit 1; fi
		sleep 0.2
	done
done
echo "start.sh: web service :$WS_PORT, FTP :$FTP_PORT (root $ROOT), SMTP :$SMTP_PORT"

export MONO_IOMAP=all http_proxy=http://127.0.0.1:$WS_PORT/
# A program given as a .exe runs on a copy of the mono runtime that bears the program's name, so that its process name is
# the program's own, as on Windows, and the program's check for a second running copy finds one. With no display it runs
# under Xvfb with a window manager, without which forms get no Activated event.
if [[ "$1" == *.exe ]]; then
	NAME=$(basename "$1" .exe)
	cp "$(command -v mono-sgen)" "$RUN_DIR/$NAME" || exit 1
	set -- "$RUN_DIR/$NAME" "$@"
	if [ -z "$DISPLAY" ]; then
		set -- xvfb-run -a sh -c 'openbox & exec "$@"' sh "$@"
	fi
fi
if [ $# -gt 0 ]; then
	"$@"
	exit $?
fi
echo "start.sh: press Ctrl-C to stop"
wait
