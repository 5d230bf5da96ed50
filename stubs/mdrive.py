#!/usr/bin/env python3
"""Stands in for a stepper-motor drive on a serial line and over TCP (no drive exists here).

It plays one drive on stdin/stdout; socat puts it on a pseudo-terminal linked to the port name a program opens:
    socat pty,link=COM1,raw,echo=0 EXEC:"python3 stubs/mdrive.py [--tty COM1 [--baud 9600]] [--tcp 127.0.0.1]"
--tty LINK   the drive answers on the serial line only while the pty's rate (set by the program that opened the
             port) equals its own baud rate: BD (48, 96, 19, 38, 11 for 4800 .. 115200), start value from --baud
--tcp ADDR   the same drive also answers on ADDR port 503 (one connection at a time; it waits while another
             program holds the port and says on stderr when it listens); it ends with the serial
             side (socat) when --tty is given, else it runs on: python3 stubs/mdrive.py --tcp 127.0.0.1 </dev/null
--index N    the count from the start of a home-to-index move (HI) to the index mark (default 30000)
Command language: one command per line ending in CR. The drive echoes what it receives; after the CR it answers
CR LF, then for `PR <name>` the stored value and CR LF, then the prompt ">". `<name>=<value>` stores the value
(of `a <op> b` too, whole numbers and names with + - * / % & | ^ !). `PR "text", <name>, ...` prints the items
joined; `VA <name> [= <value>]` makes a user variable. `MA <pos>`/`MR <dist>` move at VM, `SL <vel>` slews; P, V, MV
and MP follow in time. `PG <addr>` starts storing program lines, `PG` alone ends it; `CP` clears the program, `L` lists it line by line,
`S` saves it. `HI <type>`/`HM <type>` move to the index while the drive is enabled (DE=1): MV reads 1 for one
second, then C1 holds the index count. `UG` takes firmware as S-records, one per line, each answered with the
prompt; a bad record answers "?"; the end record (S7/S8/S9) ends the transfer and VR takes the S0 header's text.
`RM <addr>` answers in hex the 16 bytes of memory from addr on (program lines ending in CR, then zeros; 1024 bytes).
Ctrl-C resets the line and the modes. Anything else, or an unknown name, answers "?" in place of the prompt and
sets the error code ER to 1.
"""
import argparse
import os
import re
import socket
import sys
import termios
import threading
import time

# Parameters and their start values; the last ones are read-only in a drive (status, versions)
START = dict(
    MM=2, EM=0, BD=96, DN='!', PY=0, QD=0, CE=0, CK=0, DG=0, ES=0, RC=25, HC=5, HT=500, MSEL=256, DE=1,
    A=1000000, D=1000000, MT=5, VI=400, VM=768000, SL=0, VF=0, FE=100, FM=0, CM=0, CI=0, ID=0, DD=0, SD=0,
    EA=0, IA=0, AO=0, SP=0, WT=0, AS=0, EL=512, CB=0, LD=0, LG=0, MU=51200, MF=0, TQ=1, SS=0, LT=0,
    AF=0, AC=0, AD=0, AA=0, AM=0, EE=0, MS=256, C1=0, C2=0, FS=0, P=0, PWMF=20, PWMD=80, EMAP=0,
    DB=0, SF=15, SM=0, PM=0, OT=0, O1=0, O2=0, O3=0, IS=0, OS=0, **{'S%d' % i: '0, 0, 0' for i in range(1, 14)},
    V=0, MV=0, VC=0, LL=0, LR=0, ST=0, T=25, AI=0, AV=0, BV=24, VT=0, ER=0, VR='1.000', HV='1.0', BT='1.00')
BAUDS = {'48': 4800, '96': 9600, '19': 19200, '38': 38400, '11': 115200}
SPEEDS = {termios.B4800: 4800, termios.B9600: 9600, termios.B19200: 19200, termios.B38400: 38400,
          termios.B115200: 115200}


class Drive:
    def __init__(self, index=30000, tty=None):
        self.params = {k: str(v) for k, v in START.items()}
        self.line = b''
        self.index, self.tty, self.ttyfd = index, tty, None
        self.program, self.pgm, self.upgrade, self.move_end = [], False, False, 0
        self.pos, self.target, self.moved = 0.0, None, time.time()
        self.lock = threading.Lock()

    def rate_ok(self):
        """True when no pty is watched, or the pty runs at the drive's baud rate."""
        if not self.tty:
            return True
        try:
            if self.ttyfd is None:
                self.ttyfd = os.open(self.tty, os.O_RDONLY | os.O_NOCTTY | os.O_NONBLOCK)
            return SPEEDS.get(termios.tcgetattr(self.ttyfd)[5]) == BAUDS.get(self.params['BD'])
        except OSError:
            return False

    def feed(self, data, link=None):
        """Takes received bytes, returns the bytes the drive sends back (link: the line buffer's owner)."""
        link = link or self
        out = b''
        with self.lock:
            for c in data:
                if c == 3:
                    link.line, self.pgm, self.upgrade = b'', False, False
                    out += b'\r\n>'
                elif c == 13:
                    out += b'\r\n' + self.command(link.line.decode('latin-1').strip())
                    link.line = b''
                elif c == 8:
                    link.line = link.line[:-1]
                    out += b'\b'
                elif c != 10:
                    link.line += bytes([c])
                    out += bytes([c])
        return out

    def command(self, cmd):
        if self.upgrade:
            return self.record(cmd)
        if self.move_end and time.time() >= self.move_end:
            self.move_end = 0
            self.params.update(MV='0', C1=str(self.index), P=str(self.index))
        word = cmd.split(' ')[0].upper()
        self.motion()
        if self.pgm:
            self.program.append(cmd)
            self.pgm = cmd.upper() != 'PG'
            return b'>'
        if word == 'PG':
            if cmd.upper() != 'PG':
                self.program.append(cmd)
                self.pgm = True
            return b'>'
        if cmd.upper() in ('CP', 'S', 'UG', 'L'):
            self.upgrade = cmd.upper() == 'UG'
            if cmd.upper() == 'CP':
                self.program = []
            return ''.join(l + '\r\n' for l in self.program).encode('latin-1') + b'>' if cmd.upper() == 'L' else b'>'
        if word in ('HI', 'HM') and self.params['DE'] == '1':
            self.params.update(MV='1', C1='0')
            self.move_end = time.time() + 1
            return b'>'
        m = re.fullmatch(r'(?i)RM\s+(\d+)', cmd)
        if m and int(m.group(1)) < 1024:
            ram = ''.join(l + '\r' for l in self.program).encode('latin-1').ljust(1024, b'\0')
            return (ram[int(m.group(1)):][:16].hex(' ').upper() + '\r\n>').encode('latin-1')
        m = re.fullmatch(r'(?i)(MA|MR|SL)\s+(-?[\d.]+)(,\s*1)?', cmd)
        if m:
            self.pos, speed = float(self.params['P']), float(m.group(2))
            self.target = speed + self.pos * (m.group(1).upper() == 'MR') if m.group(1).upper() != 'SL' else None
            if self.target is not None:
                speed = float(self.params['VM']) * ((self.target > self.pos) - (self.target < self.pos))
            self.params.update(V='%g' % speed, MV=str(int(speed != 0)), MP=str(int(self.target is not None)))
            return b'>'
        m = re.fullmatch(r'(?i)VA\s+([A-Z]\w*)(\s*=\s*(-?\d+))?', cmd)
        if m and m.group(1).upper() not in self.params:
            self.params[m.group(1).upper()] = m.group(3) or '0'
            return b'>'
        m, item = re.fullmatch(r'(?i)PR\s+(.+)', cmd), r'\s*("(?:[^"]|"")*"|\w+)\s*'
        items = re.findall(item + '(?:,|$)', m.group(1)) if m and re.fullmatch('(%s,)*%s' % (item, item), m.group(1)) else []
        if items and all(i[0] == '"' or i.upper() in self.params for i in items):
            return (''.join(i[1:-1].replace('""', '"') if i[0] == '"' else self.params[i.upper()] for i in items) + '\r\n>').encode('latin-1')
        m = re.fullmatch(r'(\w+)\s*=\s*(.+)', cmd)
        if m and m.group(1).upper() in self.params:
            self.params[m.group(1).upper()] = self.value(m.group(2).strip())
            return b'>'
        if cmd == '':
            return b'>'
        self.params['ER'] = '1'
        return b'?'

    def value(self, expr):
        """A value to store: the text as given, or the result of one operand or "a op b" of numbers and names."""
        m = re.fullmatch(r'(\w+)(?:\s*([-+*/%&|^!])\s*(\w+))?', expr)
        ops = [self.params.get(o.upper(), o) for o in m.groups()[::2] if o] if m else []
        if not ops or not all(re.fullmatch(r'-?\d+', o) for o in ops):
            return expr
        a, b = int(ops[0]), int(ops[-1])
        return str({'+': a + b, '-': a - b, '*': a * b, '/': int(a / b) if b else a, '%': a % b if b else a, '&': a & b,
                    '|': a | b, '^': a ^ b, '!': a & ~b}.get(m.group(2), a))

    def motion(self):
        """Brings P, V, MV, MP and VC up to now: a move (MA/MR) runs at VM to its target, a slew (SL) at its speed."""
        now, v = time.time(), float(self.params['V'])
        self.pos, self.moved = self.pos + v * (now - self.moved), now
        stop = self.target is not None and (self.target - self.pos) * v <= 0
        if stop:
            self.pos, self.target, v = self.target, None, 0
        if v or stop:
            self.params.update(P='%d' % round(self.pos), V='%g' % v, MV=str(int(v != 0)), MP=str(int(self.target is not None)))

    def record(self, rec):
        """One firmware S-record: count and checksum checked; S0 names the version, S7-S9 end the transfer."""
        if not re.fullmatch(r'S[0-9]([0-9A-Fa-f]{2})+', rec):
            return b'?'
        b = bytes.fromhex(rec[2:])
        if b[0] != len(b) - 1 or sum(b) & 0xFF != 0xFF:
            return b'?'
        if rec[1] == '0':
            self.params['VR'] = b[3:-1].decode('latin-1').rstrip('\x00 ')
        self.upgrade = rec[1] not in '789'
        return b'>'


def serve_tcp(drive, addr):
    """The drive's Ethernet side: TCP port 503 on addr, retrying while another stand-in holds the port."""
    srv = socket.socket()
    srv.setsockopt(socket.SOL_SOCKET, socket.SO_REUSEADDR, 1)
    while True:
        try:
            srv.bind((addr, 503))
            break
        except OSError:
            time.sleep(0.5)
    srv.listen(1)
    sys.stderr.write('mdrive: listening on %s:503\n' % addr)
    sys.stderr.flush()
    while True:
        conn, _ = srv.accept()
        link = type('Link', (), {'line': b''})()
        with conn:
            while True:
                data = conn.recv(1024)
                if not data:
                    break
                conn.sendall(drive.feed(data, link))


if __name__ == '__main__':
    ap = argparse.ArgumentParser()
    ap.add_argument('--tty')
    ap.add_argument('--baud', type=int, default=9600)
    ap.add_argument('--tcp')
    ap.add_argument('--index', type=int, default=30000)
    args = ap.parse_args()
    drive = Drive(args.index, args.tty)
    drive.params['BD'] = {v: k for k, v in BAUDS.items()}.get(args.baud, '96')
    tcp = None
    if args.tcp:
        tcp = threading.Thread(target=serve_tcp, args=(drive, args.tcp), daemon=True)
        tcp.start()
    while True:
        data = os.read(0, 1024)
        if not data:
            break
        if drive.rate_ok():
            os.write(1, drive.feed(data))
    if tcp and not args.tty:
        tcp.join()
