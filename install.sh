#!/usr/bin/env bash
# Installs what the programs and their tests need on a fresh Debian machine: Mono with Windows
# Forms, Xvfb for a display, and CUPS for CXSetup's printers. The .NET SDK builds them.
set -euo pipefail
packages="mono-runtime mono-devel libmono-system-windows-forms4.0-cil libmono-system-xml-linq4.0-cil xvfb cups-daemon cups-client gcc"
if ! dpkg -s $packages >/dev/null 2>&1; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $packages >/dev/null
fi
