#!/usr/bin/env bash
# Starts the services the tests need when they are not running (MariaDB, the SMTP server, the
# receipt printer and CUPS with its queue), builds every project and runs all tests under Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
tmp=${TMPDIR:-/tmp}

dotnet build Syvoza.slCommun.slnx -nologo -v q

# MariaDB: database syvoza, user syvoza (password syvoza), schema of slConnect
mysqladmin ping --silent 2>/dev/null || service mariadb start >/dev/null
mysql -u root <<'SQL'
CREATE DATABASE IF NOT EXISTS syvoza;
CREATE USER IF NOT EXISTS 'syvoza'@'localhost' IDENTIFIED BY 'syvoza';
CREATE USER IF NOT EXISTS 'syvoza'@'127.0.0.1' IDENTIFIED BY 'syvoza';
GRANT ALL ON syvoza.* TO 'syvoza'@'localhost';
GRANT ALL ON syvoza.* TO 'syvoza'@'127.0.0.1';
SQL
mysql -u root syvoza < slConnect/schema.sql

listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
# SMTP server on 127.0.0.1:2525, which logs what it receives
listening 2525 || { nohup python3 -u -m smtpd -n -c DebuggingServer 127.0.0.1:2525 >"$tmp/syvoza-smtpd.log" 2>&1 & }
# Receipt printer on 127.0.0.1:9100, which writes each job to syvoza-receipt.bin
listening 9100 || { nohup mono stubs/bin/ReceiptPrinter.exe 9100 "$tmp/syvoza-receipt.bin" >/dev/null 2>&1 & }
# CUPS with the raw queue SyvozaTicket, the USB ticket printer of the tests
lpstat -r 2>/dev/null | grep -q "is running" || cupsd
for i in $(seq 50); do listening 2525 && listening 9100 && lpstat -r | grep -q "is running" && break; sleep 0.2; done
lpstat -p SyvozaTicket >/dev/null 2>&1 || lpadmin -p SyvozaTicket -E -v socket://127.0.0.1:9100 -m raw

runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net452/xunit.console.exe
PATH="$PWD/stubs/bin:$PATH" xvfb-run -a mono "$runner" tests/bin/Debug/net48/SyvozaslCommun.Tests.dll -parallel none -noshadow | tee "$tmp/syvoza-tests.log" || true
summary=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*' "$tmp/syvoza-tests.log" | tail -1)
total=$(echo "$summary" | sed 's/Total: \([0-9]*\).*/\1/'); failed=$(echo "$summary" | sed 's/.*Failed: \([0-9]*\)/\1/')
errors=$(echo "$summary" | sed 's/.*Errors: \([0-9]*\),.*/\1/')
echo "$((total - failed)) passed, $((failed + errors)) failed"
[ -n "$summary" ] && [ "$failed" = 0 ] && [ "$errors" = 0 ] && [ "$total" -gt 0 ]
