#!/usr/bin/env bash
# Installs, as root, the Debian packages that the programs, their stand-ins and the tests need
# (see README.md); the .NET SDK comes with the machine.
set -e
export DEBIAN_FRONTEND=noninteractive
apt-get update
apt-get install -y --no-install-recommends mono-complete libgdiplus xvfb xauth cups printer-driver-cups-pdf \
  poppler-utils locales fonts-liberation
sed -i 's/^# *pt_BR.UTF-8 UTF-8/pt_BR.UTF-8 UTF-8/' /etc/locale.gen
locale-gen
