#!/bin/sh
# Stand-in for the update server of WorkPlan3's update check (menu 最新の…). The program downloads
# http://updates.example/DownloadFile/version.txt and .../DownloadFile/WorkPlan3ImgNeed.zip; this serves a
# folder holding those two files at that path, on port 80 of this machine (run as root). For a try, map the
# host name to this machine in /etc/hosts only (e.g. "127.0.0.1 updates.example"), not in code.
# version.txt: the version in its first 7 characters (e.g. 9.9.9.9), then the main changes, comma separated.
# Usage: stubs/update-server.sh FOLDER     (stop it with Ctrl+C or by its process id)
set -e
folder=$(cd "${1:?usage: $0 FOLDER}" && pwd)
root=$(mktemp -d)
ln -s "$folder" "$root/DownloadFile"
exec python3 -m http.server 80 --bind localhost --directory "$root"
