#!/usr/bin/env bash
# Writes the Win32 resource file $2 (.res) that holds the file $1 as the string resource of type
# 0xEBB, name 101, language 0: the resource that the page class reads with ReadStringResource().
set -e
size=$(stat -c %s "$1")
byte() { printf "\\x$(printf %02x $(($1 & 255)))"; }
{
    # The empty entry that opens every .res file: data size 0, header size 32, type 0, name 0.
    printf '\x00\x00\x00\x00\x20\x00\x00\x00\xff\xff\x00\x00\xff\xff\x00\x00'
    printf '\x00%.0s' {1..16}
    # The entry's header: data size, header size, type, name, data version, flags 0x30, language.
    byte "$size"; byte $((size >> 8)); byte $((size >> 16)); byte $((size >> 24))
    printf '\x20\x00\x00\x00\xff\xff\xbb\x0e\xff\xff\x65\x00\x00\x00\x00\x00\x30\x00\x00\x00'
    printf '\x00%.0s' {1..8}
    cat "$1"
    head -c $(((4 - size % 4) % 4)) /dev/zero
} > "$2"
