#!/bin/bash
# Starts the local servers that tests/Misc.Tests needs for 044_SOLLEFEN, as root, on this machine only:
#   FTP  (vsftpd)  127.0.0.1:2121, passive ports 30000-30100
#   SFTP (OpenSSH) 127.0.0.1:2222
# Both accept the local user "sollefen" with the password "sollefen-test" (home /home/sollefen).
# Installs openssh-server and vsftpd from Debian when they are missing. Safe to run more than once.
set -euo pipefail

USER_NAME=sollefen
USER_PASSWORD=sollefen-test
DIR=/tmp/misc-tests-servers

port_open() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }

missing=""
[ -x /usr/sbin/sshd ] || missing="$missing openssh-server"
[ -x /usr/sbin/vsftpd ] || missing="$missing vsftpd"
if [ -n "$missing" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q --no-install-recommends $missing
fi

id "$USER_NAME" >/dev/null 2>&1 || useradd -m -s /bin/bash "$USER_NAME"
echo "$USER_NAME:$USER_PASSWORD" | chpasswd
mkdir -p "$DIR" /run/sshd /var/run/vsftpd/empty

if ! port_open 2222; then
  [ -f "$DIR/ssh_host_ed25519_key" ] || ssh-keygen -q -t ed25519 -N '' -f "$DIR/ssh_host_ed25519_key"
  cat > "$DIR/sshd_config" <<EOF
ListenAddress 127.0.0.1
Port 2222
HostKey $DIR/ssh_host_ed25519_key
PidFile $DIR/sshd.pid
UsePAM no
PasswordAuthentication yes
KbdInteractiveAuthentication no
PermitRootLogin no
AllowUsers $USER_NAME
Subsystem sftp internal-sftp
EOF
  /usr/sbin/sshd -f "$DIR/sshd_config" -E "$DIR/sshd.log"
fi

if ! port_open 2121; then
  cat > "$DIR/vsftpd.conf" <<EOF
listen=YES
listen_ipv6=NO
listen_address=127.0.0.1
listen_port=2121
background=YES
anonymous_enable=NO
local_enable=YES
write_enable=YES
local_umask=022
pasv_enable=YES
pasv_min_port=30000
pasv_max_port=30100
pam_service_name=vsftpd
secure_chroot_dir=/var/run/vsftpd/empty
seccomp_sandbox=NO
xferlog_enable=NO
vsftpd_log_file=$DIR/vsftpd.log
EOF
  /usr/sbin/vsftpd "$DIR/vsftpd.conf"
fi

for port in 2121 2222; do
  for i in $(seq 1 50); do port_open $port && break; sleep 0.1; done
  port_open $port || { echo "server on port $port did not start" >&2; exit 1; }
done
echo "FTP on 127.0.0.1:2121 and SFTP on 127.0.0.1:2222 are up"
