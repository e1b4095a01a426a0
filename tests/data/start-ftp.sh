#!/bin/bash
# Starts vsftpd for the FTP publishing tests on 127.0.0.1:2121, in the background, and waits
# until it answers. Anonymous login; uploads go into pub/.
# Usage: start-ftp.sh [folder]   (default /tmp/raltadex-ftp; the server root is made anew in it)
# Prints the vsftpd pid (also in <folder>/vsftpd.pid); stop it with: kill <pid>
set -e
dir=${1:-/tmp/raltadex-ftp}
here=$(cd "$(dirname "$0")" && pwd)

# True when a server greets with 220 on 127.0.0.1:2121.
answers() {
    { exec 3<>/dev/tcp/127.0.0.1/2121; } 2>/dev/null || return 1
    local line=""
    read -t 2 -r line <&3 || true
    exec 3<&-
    [[ $line == 220* ]]
}

if answers; then
    echo "127.0.0.1:2121 is already in use" >&2; exit 1
fi

mkdir -p "$dir"
rm -rf "$dir/root" "$dir/empty"
mkdir -p "$dir/root/pub" "$dir/empty"
chmod 755 "$dir/root"
chown root:root "$dir/root"
chown ftp:ftp "$dir/root/pub"
sed -e "s|@ROOT@|$dir/root|" -e "s|@EMPTY@|$dir/empty|" "$here/vsftpd.conf" > "$dir/vsftpd.conf"

vsftpd "$dir/vsftpd.conf" > "$dir/vsftpd.log" 2>&1 &
pid=$!
echo $pid > "$dir/vsftpd.pid"

for i in $(seq 50); do
    if ! kill -0 $pid 2>/dev/null; then
        echo "vsftpd did not start:" >&2; cat "$dir/vsftpd.log" >&2; exit 1
    fi
    if answers; then echo $pid; exit 0; fi
    sleep 0.1
done
echo "vsftpd does not answer on 127.0.0.1:2121" >&2
kill $pid; exit 1
