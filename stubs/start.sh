#!/bin/bash
# Starts the stand-ins that the program and its tests use on this machine (as root):
# the SQL Server stand-in (127.0.0.1:14330, schema 004_Funcion/sql/esquema.sql plus stubs/datos.sql),
# the provider API stand-in (127.0.0.1:18080), the SMTP stand-in with STARTTLS (localhost:2525,
# messages in /tmp/fe/correo) and a CUPS queue named KUDE that writes each job to /tmp/fe/kude.prn.
set -euo pipefail
cd "$(dirname "$0")/.."
fe=/tmp/fe
mkdir -p $fe/correo && chmod 777 $fe
for s in TdsServer ApiServer SmtpServer; do dotnet build -c Release -v q -nologo stubs/$s/$s.csproj >/dev/null; done
pkill -f 'net10.0/(TdsServer|ApiServer|SmtpServer).dll' || true
cat 004_Funcion/sql/esquema.sql stubs/datos.sql > $fe/inicial.sql
bash stubs/SmtpServer/cert.sh $fe/cert
arrancar() { # name, args...
    local n=$1; shift
    nohup dotnet stubs/$n/bin/Release/net10.0/$n.dll "$@" > $fe/$n.log 2>&1 &
    for i in $(seq 100); do grep -q listening $fe/$n.log && return; sleep 0.2; done
    cat $fe/$n.log; exit 1
}
arrancar TdsServer 14330 $fe/fe.db $fe/inicial.sql
arrancar ApiServer 18080
arrancar SmtpServer 2525 $fe/correo $fe/cert/smtp.pfx
grep -q '^FileDevice Yes' /etc/cups/cups-files.conf || echo 'FileDevice Yes' >> /etc/cups/cups-files.conf
pkill -x cupsd && sleep 1 || true
/usr/sbin/cupsd
for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q 'is running' && break; sleep 0.2; done
lpadmin -p KUDE -E -v file://$fe/kude.prn -m drv:///sample.drv/generic.ppd
echo "stand-ins ready"
