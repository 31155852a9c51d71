#!/usr/bin/env bash
# Starts CUPS (if it is not running) and makes cups-pdf, named PDF, the default printer.
set -euo pipefail
# cairo gives every font subset of a print the same FontName, and Ghostscript then merges them and turns the
# glyphs that clash into bitmaps, which pdftotext cannot read: cups-pdf calls Ghostscript through a wrapper
# that numbers the names first.
cat > /usr/local/bin/cups-pdf-gs <<'EOF'
#!/bin/bash
tmp=$(mktemp)
perl -pe 's{^/FontName /(\S+) def}{"/FontName /$1-" . ++$k . " def"}e' "${@: -1}" > "$tmp"
/usr/bin/gs "${@:1:$#-1}" "$tmp"; rc=$?
rm -f "$tmp"; exit $rc
EOF
chmod +x /usr/local/bin/cups-pdf-gs
sed -i 's|^#*GhostScript .*|GhostScript /usr/local/bin/cups-pdf-gs|' /etc/cups/cups-pdf.conf
running() { lpstat -r 2>/dev/null | grep -q "is running"; }
if ! running; then
  /usr/sbin/cupsd
  for _ in $(seq 1 50); do running && break; sleep 0.2; done
fi
lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
