#!/usr/bin/env bash
# Installs what the page needs here (as root, once).
set -euo pipefail
apt-get update
DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete mono-fastcgi-server4 nginx-light postgresql binutils-mingw-w64-x86-64 curl
