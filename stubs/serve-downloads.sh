#!/usr/bin/env bash
# Stand-in for the download server: serves stubs/downloads/ as http://downloads.example on this
# machine, in the background.
set -e
cd "$(dirname "$0")/.."
grep -q "downloads.example" /etc/hosts || echo "127.0.0.1 downloads.example" >> /etc/hosts
nohup python3 -m http.server 80 --bind 127.0.0.1 --directory stubs/downloads >/dev/null 2>&1 &
for i in $(seq 50); do
    (echo > /dev/tcp/127.0.0.1/80) 2>/dev/null && exit 0
    sleep 0.1
done
echo "serve-downloads: nothing answers on 127.0.0.1:80" >&2
exit 1
