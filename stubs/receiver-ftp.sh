#!/bin/bash
# Stand-in for the receiver's FTP server: Debian's vsftpd on 127.0.0.1, serving a small
# writable copy of stubs/receiver/ (laid out like an Enigma2 receiver) to the local user
# receiver / receiver, chrooted there. Usage: receiver-ftp.sh [port] (default 2121).
# It (re)starts vsftpd in the background and prints its pid, kept in $STATE/vsftpd.pid;
# stop it with: kill "$(cat /tmp/receiver-ftp-PORT/vsftpd.pid)".
set -e
PORT=${1:-2121}
STATE=/tmp/receiver-ftp-$PORT
ROOT=$STATE/root
HERE=$(cd "$(dirname "$0")" && pwd)

command -v vsftpd >/dev/null || apt-get install -y vsftpd >/dev/null || { apt-get update >/dev/null && apt-get install -y vsftpd >/dev/null; }
id receiver >/dev/null 2>&1 || useradd -m -s /bin/bash receiver
echo receiver:receiver | chpasswd

if [ -f "$STATE/vsftpd.pid" ]; then kill "$(cat "$STATE/vsftpd.pid")" 2>/dev/null || true; sleep 0.5; fi
rm -rf "$ROOT"
mkdir -p "$ROOT" /var/run/vsftpd/empty
cp -a "$HERE/receiver/." "$ROOT/"
mkdir -p "$ROOT/usr/share/enigma2/picon/sd"
ln -sfn 1_0_19_283D_3FB_1_C00000_0_0_0.png "$ROOT/usr/share/enigma2/picon/daserstehd.png"
chown -R receiver: "$ROOT"

cat > "$STATE/vsftpd.conf" <<CONF
listen=YES
listen_ipv6=NO
listen_address=127.0.0.1
listen_port=$PORT
anonymous_enable=NO
local_enable=YES
write_enable=YES
local_umask=022
local_root=$ROOT
chroot_local_user=YES
allow_writeable_chroot=YES
secure_chroot_dir=/var/run/vsftpd/empty
pam_service_name=vsftpd
seccomp_sandbox=NO
pasv_enable=YES
pasv_address=127.0.0.1
pasv_min_port=$((PORT + 10000))
pasv_max_port=$((PORT + 10020))
port_enable=YES
xferlog_enable=YES
vsftpd_log_file=$STATE/vsftpd.log
CONF

vsftpd "$STATE/vsftpd.conf" </dev/null >"$STATE/stdout.log" 2>&1 &
echo $! > "$STATE/vsftpd.pid"
for _ in $(seq 50); do (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null && break; sleep 0.1; done
kill -0 "$(cat "$STATE/vsftpd.pid")" || { cat "$STATE/stdout.log"; exit 1; }
echo "receiver ftp on 127.0.0.1:$PORT, pid $(cat "$STATE/vsftpd.pid")"
