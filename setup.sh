#!/usr/bin/env bash
# Installs and starts what CyroVel and its tests need on Debian: Mono, Xvfb, MariaDB (root with
# an empty password over TCP, database salesmanager), Japanese fonts for the forms' fonts and the
# ja_JP.UTF-8 locale. It can be run again.
set -euo pipefail
SUDO=""
[ "$(id -u)" -eq 0 ] || SUDO=sudo
export DEBIAN_FRONTEND=noninteractive

$SUDO apt-get update
$SUDO apt-get install -y --no-install-recommends \
    mono-complete xvfb xauth mariadb-server mariadb-client fonts-vlgothic fontconfig locales

if ! locale -a | grep -qx 'ja_JP.utf8'; then
    $SUDO sed -i 's/^# *ja_JP.UTF-8 UTF-8/ja_JP.UTF-8 UTF-8/' /etc/locale.gen
    $SUDO locale-gen
fi

# The forms ask for "MS UI Gothic" and "ＭＳ ゴシック"; point them at Japanese fonts of the same
# compact line height (with Noto Sans CJK the grid's 21-pixel rows show blank cells).
$SUDO tee /etc/fonts/conf.d/50-cyrovel.conf >/dev/null <<'XML'
<?xml version="1.0"?>
<!DOCTYPE fontconfig SYSTEM "fonts.dtd">
<fontconfig>
  <alias binding="same"><family>ＭＳ ゴシック</family><prefer><family>VL Gothic</family></prefer></alias>
  <alias binding="same"><family>MS UI Gothic</family><prefer><family>VL PGothic</family></prefer></alias>
</fontconfig>
XML
$SUDO fc-cache -f

mysqladmin ping --silent 2>/dev/null || $SUDO service mariadb start
$SUDO mysql -e "ALTER USER 'root'@'localhost' IDENTIFIED VIA unix_socket OR mysql_native_password USING PASSWORD('');
CREATE DATABASE IF NOT EXISTS salesmanager;"
