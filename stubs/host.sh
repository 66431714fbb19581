#!/bin/sh
# Stand-in for the Windows host: CUPS stands for the printers and spooler, Mono's registry gets the
# Run key that Windows always has. Queues are stopped, so that print jobs wait to be caught.
set -e
grep -q '^FileDevice Yes' /etc/cups/cups-files.conf || echo 'FileDevice Yes' >> /etc/cups/cups-files.conf
pgrep -x cupsd >/dev/null || cupsd
until lpstat -r | grep -q 'scheduler is running'; do sleep 1; done
for printer in Printer1 Printer2 Printer3; do
    lpadmin -p $printer -E -v file:/dev/null
    cupsdisable $printer
done
mkdir -p /etc/mono/registry/LocalMachine/software/microsoft/windows/currentversion/run
