#!/usr/bin/env bash
# Stand-in for a Windows 10 host's registry: T4_Chart.sizeEnvironment reads the product name and the
# first processor's clock speed from HKEY_LOCAL_MACHINE. Mono keeps that hive in files, so this
# script writes the two values there (needs write access to /etc/mono/registry).
set -e
reg=/etc/mono/registry/LocalMachine
mhz=$(awk -F: '/cpu MHz/ {printf "%d", $2; exit}' /proc/cpuinfo)
mkdir -p "$reg/software/microsoft/windows nt/currentversion" "$reg/hardware/description/system/centralprocessor/0"
echo '<values><value name="ProductName" type="string">Windows 10 Pro</value></values>' \
  > "$reg/software/microsoft/windows nt/currentversion/values.xml"
echo "<values><value name=\"~MHz\" type=\"int\">${mhz:-2800}</value></values>" \
  > "$reg/hardware/description/system/centralprocessor/0/values.xml"
