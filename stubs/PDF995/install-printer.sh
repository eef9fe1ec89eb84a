#!/bin/bash
# Stand-in for the PDF995 printer's setup: adds a print queue named PDF995 to this machine's CUPS, as the
# driver's setup adds the printer on Windows. Mono's PrinterSettings throws on a printer name that CUPS does
# not list, so the program's `PrinterName = "PDF995"` needs the queue; what the program prints to it never
# reaches the queue (the Tern stand-in hands it to PDF995.dll), and the queue's device is /dev/null.
# Run as root; installs cups-daemon and cups-client where missing and starts the scheduler.
export DEBIAN_FRONTEND=noninteractive
if ! command -v cupsd >/dev/null || ! command -v lpadmin >/dev/null; then
  apt-get update -qq >/dev/null && apt-get install -y -qq --no-install-recommends cups-daemon cups-client >/dev/null || exit 1
fi
if ! lpstat -r 2>/dev/null | grep -q "scheduler is running"; then
  /usr/sbin/cupsd || exit 1
  for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q "scheduler is running" && break; sleep 0.1; done
fi
lpstat -p PDF995 >/dev/null 2>&1 || lpadmin -p PDF995 -E -v file:///dev/null
