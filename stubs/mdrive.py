#!/usr/bin/env python3
"""Stands in for a stepper-motor drive on a serial line (no drive exists here).

It plays one drive on stdin/stdout; socat puts it on a pseudo-terminal linked to the port name a program opens:
    socat pty,link=COM1,raw,echo=0 EXEC:"python3 stubs/mdrive.py"
Command language: one command per line ending in CR. The drive echoes what it receives; after the CR it answers
CR LF, then for `PR <name>` the stored value and CR LF, then the prompt ">". `<name>=<value>` stores the value.
Anything else, or an unknown name, answers "?" in place of the prompt and sets the error code ER to 1.
"""
import os
import re

# Parameters and their start values; the last ones are read-only in a drive (status, versions)
START = dict(
    MM=2, EM=0, BD=96, DN='!', PY=0, QD=0, CE=0, CK=0, DG=0, ES=0, RC=25, HC=5, HT=500, MSEL=256, DE=1,
    A=1000000, D=1000000, MT=5, VI=400, VM=768000, SL=0, VF=0, FE=100, FM=0, CM=0, CI=0, ID=0, DD=0, SD=0,
    EA=0, IA=0, AO=0, SP=0, WT=0, AS=0, EL=512, CB=0, LD=0, LG=0, MU=51200, MF=0, TQ=1, SS=0, LT=0,
    AF=0, AC=0, AD=0, AA=0, AM=0,
    V=0, MV=0, VC=0, LL=0, LR=0, ST=0, T=25, AI=0, AV=0, BV=24, VT=0, ER=0, VR='1.000', HV='1.0', BT='1.00')


class Drive:
    def __init__(self):
        self.params = {k: str(v) for k, v in START.items()}
        self.line = b''

    def feed(self, data):
        """Takes received bytes, returns the bytes the drive sends back."""
        out = b''
        for c in data:
            if c == 13:
                out += b'\r\n' + self.command(self.line.decode('latin-1').strip())
                self.line = b''
            elif c != 10:
                self.line += bytes([c])
                out += bytes([c])
        return out

    def command(self, cmd):
        m = re.fullmatch(r'(?i)PR\s+(\w+)', cmd)
        if m and m.group(1).upper() in self.params:
            return (self.params[m.group(1).upper()] + '\r\n>').encode('latin-1')
        m = re.fullmatch(r'(\w+)\s*=\s*(.+)', cmd)
        if m and m.group(1).upper() in self.params:
            self.params[m.group(1).upper()] = m.group(2).strip()
            return b'>'
        if cmd == '':
            return b'>'
        self.params['ER'] = '1'
        return b'?'


if __name__ == '__main__':
    drive = Drive()
    while True:
        data = os.read(0, 1024)
        if not data:
            break
        os.write(1, drive.feed(data))
