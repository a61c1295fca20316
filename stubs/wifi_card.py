#!/usr/bin/env python3
"""Stand-in for the printer's WiFi interface card, a device that this machine lacks.

It serves a pseudo-terminal linked at PORT, which the program opens as its serial port. In
transparent mode "+++" is answered "a", and the "a" sent back "+ok": command mode. There each
line ended by CR LF is echoed and run, and its reply lines go out as CR, text, LF, then CR LF.
It prints each command that it runs, and the settings that AT+Z saves.
Usage: wifi_card.py PORT MAC SCANFILE
  MAC: the card's 12 hex digits; SCANFILE: a line per access point,
  "channel,ssid,bssid,security,signal".
"""
import os
import sys
import tty

port, mac, scan_file = sys.argv[1:4]


def reply(master, *lines):
    os.write(master, b''.join(b'\r' + line.encode() + b'\n' for line in lines) + b'\r\n')


def run(master, command, kept):
    """Runs one command line and returns the mode that the card is in afterwards."""
    print(command, flush=True)
    if command == 'AT+WMAC':
        reply(master, '+ok=' + mac)
    elif command == 'AT+WSCAN':
        with open(scan_file) as points:
            lines = [line.strip() for line in points if line.strip()]
        reply(master, '+ok=', 'Ch,SSID,BSSID,Security,Indicator', *lines)
    elif command.startswith('AT+WSSSID='):
        kept['SSID'] = command[len('AT+WSSSID='):]
        reply(master, '+ok')
    elif command.startswith('AT+WSKEY='):
        kept['KEY'] = command[len('AT+WSKEY='):]
        reply(master, '+ok')
    elif command == 'AT+Z':
        reply(master, '+ok')
        print('saved SSID=%s KEY=%s' % (kept.get('SSID', ''), kept.get('KEY', '')), flush=True)
        return 'transparent'
    elif command == 'AT+ENTM':
        reply(master, '+ok')
        return 'transparent'
    else:
        reply(master, '+ERR=-1')
    return 'command'


def serve():
    # The slave stays open here too, so reads go on while the program closes and reopens it.
    master, slave = os.openpty()
    tty.setraw(slave)
    if os.path.lexists(port):
        os.remove(port)
    os.symlink(os.ttyname(slave), port)
    print('card on', port, flush=True)
    mode, data, kept = 'transparent', b'', {}
    while True:
        data += os.read(master, 1024)
        if mode == 'transparent':
            if b'+++' in data:
                os.write(master, b'a')
                mode, data = 'handshake', b''
            data = data[-2:]
        elif mode == 'handshake':
            if data.startswith(b'a'):
                os.write(master, b'+ok')
                mode = 'command'
            else:
                mode = 'transparent'
            data = data[1:]
        while mode == 'command' and b'\r\n' in data:
            line, data = data.split(b'\r\n', 1)
            os.write(master, line + b'\r\n')
            mode = run(master, line.decode(errors='replace'), kept)


try:
    serve()
except KeyboardInterrupt:
    pass
