#!/usr/bin/env python3
# Stands in for the Wombat ad server (002_Wombat/src/Wombat/WombatLib.cs): answers /session and /adrequest in the
# library's key:value lines, serves the banner images and the click URLs it hands out, and counts clicks.
# Run: python3 stubs/adserver.py [port]   (port 0 picks a free one; the first line printed gives the address)
# and point the library at it: WOMBAT_SERVER_URL=http://127.0.0.1:<port>
import itertools, struct, sys, threading, zlib
from http.server import ThreadingHTTPServer, BaseHTTPRequestHandler
from urllib.parse import urlparse, parse_qs

# Banner sizes by WombatAdType (Wombat/WombatAdDatatypes.cs); other types get the fallback answer.
SIZES = {8: (728, 90), 9: (500, 130), 10: (300, 250), 11: (292, 60), 12: (250, 250), 13: (250, 125),
         14: (160, 600), 16: (180, 240), 17: (210, 280), 18: (300, 600)}
AMAZON_SIZES = {10, 19}  # the Amazon SDK fills these itself: the banner is its fallback (type 4)
sessions = {}
next_session = itertools.count(1001)
clicks = 0
lock = threading.Lock()


def png(width, height):
    """Two frames stacked vertically: blue on top, orange below."""
    rows = b''.join(b'\0' + (b'\x20\x40\xc0' if y < height // 2 else b'\xf0\x90\x20') * width for y in range(height))
    chunk = lambda kind, data: struct.pack('>I', len(data)) + kind + data + struct.pack('>I', zlib.crc32(kind + data))
    return (b'\x89PNG\r\n\x1a\n' + chunk(b'IHDR', struct.pack('>IIBBBBB', width, height, 8, 2, 0, 0, 0))
            + chunk(b'IDAT', zlib.compress(rows)) + chunk(b'IEND', b''))


class Handler(BaseHTTPRequestHandler):
    def do_GET(self):
        global clicks
        url = urlparse(self.path)
        q = {k: v[0] for k, v in parse_qs(url.query).items()}
        base = 'http://%s:%d' % self.server.server_address[:2]
        if url.path == '/session':
            if not q.get('appkey'):
                return self.reply('error:no appkey\n')
            with lock:
                sid = next(next_session)
                sessions[sid] = q['appkey']
            lines = 'session:%d\n' % sid
            if q.get('exp'):  # "<id>_<opt>-<opt>-." per experiment: choose each one's last option
                lines += 'exp:' + ''.join('%s-%s.' % (e.split('_')[0], e.split('_')[1].strip('-').split('-')[-1])
                                          for e in q['exp'].split('.') if '_' in e) + '\n'
            self.reply(lines)
        elif url.path == '/adrequest':
            sid, kind = int(q.get('session', 0)), int(q.get('type', 0))
            if sid not in sessions:
                self.reply('error:unknown session\n')
            elif kind not in SIZES:
                self.reply('result:ok\ntype:1\n')
            else:
                self.reply('result:ok\ntype:%d\nimage:%s/banner/%d.png\nurl:%s/click?session=%d&type=%d\nmarketid:com.example.ad%d\n'
                           % (4 if kind in AMAZON_SIZES else 3, base, kind, base, sid, kind, kind))
        elif url.path.startswith('/banner/'):
            w, h = SIZES[int(url.path[8:-4])]
            self.reply(png(w, 2 * h), 'image/png')
        elif url.path == '/click':
            with lock:
                clicks += 1
                count = clicks
            self.log_message('click %d session=%s type=%s', count, q.get('session'), q.get('type'))
            self.reply('result:ok\n')
        else:
            self.send_error(404)

    def reply(self, body, kind='text/plain'):
        body = body.encode() if isinstance(body, str) else body
        self.send_response(200)
        self.send_header('Content-Type', kind)
        self.send_header('Content-Length', str(len(body)))
        self.end_headers()
        self.wfile.write(body)

    def log_message(self, fmt, *args):
        print(self.log_date_time_string(), fmt % args, flush=True)


server = ThreadingHTTPServer(('127.0.0.1', int(sys.argv[1]) if len(sys.argv) > 1 else 8642), Handler)
print('adserver listening on http://127.0.0.1:%d' % server.server_address[1], flush=True)
server.serve_forever()
