/* Stand-in for FC2_QualityCheck.dll, the native fingerprint library, which can't be had here.
 * Built as libFC2_QualityCheck.so beside FC2QCTest.exe, where Mono finds it for that Declare.
 * It reads an uncompressed 8- or 24-bit BMP and works out the quality and counts from its pixels. */
#include <math.h>
#include <stdlib.h>
#include <string.h>

#define B 16 /* block size in pixels */

static const int dx[8] = {0, 1, 1, 1, 0, -1, -1, -1}, dy[8] = {-1, -1, 0, 1, 1, 1, 0, -1};

static int fail(int code, const char *text, unsigned char *msg, int len)
{
    if (len > 0) {
        strncpy((char *)msg, text, len - 1);
        msg[len - 1] = 0;
    }
    return code;
}

static unsigned le(const unsigned char *p, int n)
{
    unsigned v = 0;
    while (n--)
        v = v << 8 | p[n];
    return v;
}

/* the 8 neighbours of pixel i, clockwise from north, as 0 or 1 */
static void ring(const unsigned char *t, int w, int i, int *p)
{
    for (int k = 0; k < 8; k++)
        p[k] = t[i + dy[k] * w + dx[k]] != 0;
}

/* 0-to-1 steps around the ring: the crossing number */
static int cross(const int *p)
{
    int c = 0;
    for (int k = 0; k < 8; k++)
        c += !p[k] && p[(k + 1) % 8];
    return c;
}

/* block (bx, by) and its 8 neighbours all hold ridges */
static int inner(const unsigned char *m, int bw, int bh, int bx, int by)
{
    for (int j = by - 1; j <= by + 1; j++)
        for (int k = bx - 1; k <= bx + 1; k++)
            if (j < 0 || k < 0 || j >= bh || k >= bw || !m[j * bw + k])
                return 0;
    return 1;
}

int FC2_QualityCheck(unsigned char *bmp, int len, int *quality, int *minutiae, int *cores, int *deltas,
                     unsigned char *msg, int msgLen)
{
    if (len < 54 || bmp[0] != 'B' || bmp[1] != 'M')
        return fail(1, "not a BMP file", msg, msgLen);
    long off = le(bmp + 10, 4), pal = 14 + le(bmp + 14, 4), w = (int)le(bmp + 18, 4), h = (int)le(bmp + 22, 4);
    long bits = le(bmp + 28, 2), colours = le(bmp + 46, 4) ? le(bmp + 46, 4) : 256, stride = (w * bits / 8 + 3) & ~3L;
    if ((bits != 8 && bits != 24) || le(bmp + 30, 4) || w <= 0 || h <= 0 || colours > 256)
        return fail(2, "only uncompressed 8- or 24-bit BMPs are read", msg, msgLen);
    if (off > len || h > (len - off) / stride || (bits == 8 && pal + 4 * colours > off))
        return fail(3, "pixel data past the end of the buffer", msg, msgLen);

    int bw = w / B, bh = h / B, lut[256] = {0}, ridgeBlocks = 0, ends = 0, core = 0, delta = 0;
    unsigned char *g = malloc(2 * w * h + bw * bh + 1), *t = g + w * h, *m = t + w * h;
    double *mean = malloc(2 * sizeof(double) * (bw * bh + 1)), *angle = mean + bw * bh + 1;
    for (int k = 0; k < colours; k++)
        lut[k] = (bmp[pal + 4 * k] + bmp[pal + 4 * k + 1] + bmp[pal + 4 * k + 2]) / 3;
    for (long y = 0; y < h; y++)
        for (long x = 0; x < w; x++) {
            const unsigned char *p = bmp + off + (h - 1 - y) * stride + x * bits / 8;
            g[y * w + x] = bits == 8 ? lut[*p] : (p[0] + p[1] + p[2]) / 3;
        }

    /* each block: mean, contrast, and the doubled angle of its gray-level gradients */
    for (int b = 0; b < bw * bh; b++) {
        double s = 0, ss = 0, vx = 0, vy = 0;
        for (int y = b / bw * B; y < b / bw * B + B; y++)
            for (int x = b % bw * B; x < b % bw * B + B; x++) {
                int i = y * w + x, gx = x > 0 && x < w - 1 ? g[i + 1] - g[i - 1] : 0;
                int gy = y > 0 && y < h - 1 ? g[i + w] - g[i - w] : 0;
                s += g[i];
                ss += g[i] * g[i];
                vx += 2.0 * gx * gy;
                vy += gx * gx - gy * gy;
            }
        mean[b] = s / (B * B);
        m[b] = ss / (B * B) - mean[b] * mean[b] > 20 * 20;
        angle[b] = atan2(vx, vy);
        ridgeBlocks += m[b];
    }

    /* ridges are the pixels darker than their block's mean, thinned by Zhang-Suen */
    for (long i = 0; i < w * h; i++) {
        long b = i / w / B * bw + i % w / B;
        t[i] = i % w < bw * B && i / w < bh * B && m[b] && g[i] < mean[b];
    }
    for (int again = 1; again;) {
        again = 0;
        for (int r = 0; r < 8; r += 4) {
            for (long y = 1; y < h - 1; y++)
                for (long x = 1; x < w - 1; x++) {
                    int i = y * w + x, p[8], n = 0;
                    if (!t[i])
                        continue;
                    ring(t, w, i, p);
                    for (int k = 0; k < 8; k++)
                        n += p[k];
                    if (n >= 2 && n <= 6 && cross(p) == 1 && !(p[(2 + r) % 8] && p[(4 + r) % 8] && (p[r] || p[(6 + r) % 8])))
                        t[i] = 2;
                }
            for (long i = 0; i < w * h; i++)
                if (t[i] == 2)
                    t[i] = 0, again = 1;
        }
    }

    /* ridge endings (crossing number 1) and bifurcations (3) away from the ridge area's edge */
    for (long y = 1; y < h - 1; y++)
        for (long x = 1; x < w - 1; x++) {
            int p[8], c;
            if (!t[y * w + x] || !inner(m, bw, bh, x / B, y / B))
                continue;
            ring(t, w, y * w + x, p);
            c = cross(p);
            ends += c == 1 || c == 3;
        }

    /* Poincare index around each point where four ridge blocks meet: +1/2 a core, -1/2 a delta */
    for (int by = 1; by < bh; by++)
        for (int bx = 1; bx < bw; bx++) {
            int q[4] = {(by - 1) * bw + bx - 1, (by - 1) * bw + bx, by * bw + bx, by * bw + bx - 1};
            double s = 0;
            if (!m[q[0]] || !m[q[1]] || !m[q[2]] || !m[q[3]])
                continue;
            for (int k = 0; k < 4; k++) {
                double d = angle[q[(k + 1) % 4]] - angle[q[k]];
                s += d > M_PI ? d - 2 * M_PI : d < -M_PI ? d + 2 * M_PI : d;
            }
            core += s > M_PI;
            delta += s < -M_PI;
        }

    *quality = ridgeBlocks ? 100 * ridgeBlocks / (bw * bh) : 0;
    *minutiae = ends;
    *cores = core;
    *deltas = delta;
    free(g);
    free(mean);
    return 0;
}
