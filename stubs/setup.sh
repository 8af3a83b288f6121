#!/usr/bin/env bash
# Points the names the updater pings and downloads from at this machine (/etc/hosts, added once),
# builds the stand-ins, and registers the WinRAR stand-in as WinRAR's setup would.
set -euo pipefail
cd "$(dirname "$0")"
for name in www.solvotor.example www.google.com; do
  grep -q "^127\.0\.0\.1 $name\$" /etc/hosts || echo "127.0.0.1 $name" >> /etc/hosts
done
dotnet build Website
dotnet build WinRAR
mono WinRAR/bin/Debug/net48/WinRAR.exe
