#!/usr/bin/env bash
# Starts the printer for the parameter windows' print job: Debian's CUPS (cupsd as a plain background process, no
# systemd) with a cups-pdf queue "PDF" as the default printer; cups-pdf writes each job as a PDF file under the
# Out folder of /etc/cups/cups-pdf.conf (${HOME}/PDF of the job's user, /root/PDF for root). Installs nothing
# (packages cups printer-driver-cups-pdf); idempotent.
pgrep -x cupsd >/dev/null || { mkdir -p /run/cups; /usr/sbin/cupsd; }
for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_noopt.ppd
[ "$(lpstat -d 2>/dev/null)" = "system default destination: PDF" ] || lpadmin -d PDF
