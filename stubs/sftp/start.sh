#!/usr/bin/env bash
# Starts the SFTP server that stands in for IxreLio's upload server: Debian's OpenSSH sshd on 127.0.0.1,
# with its own config and host key under stubs/.run/sftp and a local account (needs root).
# Usage: stubs/sftp/start.sh [port]   (default 2222); account ixrelio-sftp, password ixrelio-sftp, directory upload
set -euo pipefail
port=${1:-2222}
here=$(cd "$(dirname "$0")/.." && pwd)
dir="$here/.run/sftp"; mkdir -p "$dir" /run/sshd
if ! id ixrelio-sftp >/dev/null 2>&1; then
  useradd -m -s /bin/sh ixrelio-sftp
  echo "ixrelio-sftp:ixrelio-sftp" | chpasswd
fi
install -d -o ixrelio-sftp -g ixrelio-sftp ~ixrelio-sftp/upload
[ -f "$dir/host_key" ] || ssh-keygen -q -t ed25519 -N "" -f "$dir/host_key"
cat > "$dir/sshd_config" <<CONF
Port $port
ListenAddress 127.0.0.1
HostKey $dir/host_key
PidFile $dir/sshd.pid
PasswordAuthentication yes
KbdInteractiveAuthentication no
UsePAM no
AllowUsers ixrelio-sftp
Subsystem sftp internal-sftp
CONF
if (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; then exit 0; fi
/usr/sbin/sshd -f "$dir/sshd_config" -E "$dir/sshd.log"
