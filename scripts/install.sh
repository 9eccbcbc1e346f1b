#!/usr/bin/env bash
# Installs what the site and its tests need: Debian's packages (once) and jQuery from npm.
set -euo pipefail
cd "$(dirname "$0")/.."
packages="curl mono-devel libmono-system-web-extensions4.0-cil mono-fastcgi-server4 nginx postgresql binutils-mingw-w64-x86-64"
if ! dpkg -s $packages >/dev/null 2>&1; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $packages >/dev/null
fi
(cd src && npm install --no-audit --no-fund --silent)
