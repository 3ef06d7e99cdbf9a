/* Stand-in for VCDtoSVG.dll, the Windows library that drives the V CADD program to turn a drawing
 * into an HTML page holding one SVG. Neither can be had here, so the CAD program is not rebuilt:
 * this replacement reads a plain-text drawing from the .vcd file, one item a line, c a colour
 * index 0-255:
 *     BKGND c
 *     LINE x1 y1 x2 y2 c
 *     TEXT x y h c words...
 * Built with gcc as libVCDtoSVG.so, which Mono finds for Lib "VCDtoSVG.dll". Paths come as the
 * program builds them: '\' is read as '/', and a part missing under its exact name is matched
 * without regard to case, as on Windows (the program lower-cases the drawing's path). */
#include <dirent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

#define PATH_SIZE 4096

typedef struct {
  int text;
  double x1, y1, x2, y2, h;
  int c;
  char words[1024];
} Item;

static int initialised = 0;

static void local_path(const char *in, char *out)
{
  char buf[PATH_SIZE];
  struct stat st;
  snprintf(buf, sizeof buf, "%s", in);
  for (char *p = buf; *p; p++)
    if (*p == '\\') *p = '/';
  snprintf(out, PATH_SIZE, "%s", buf[0] == '/' ? "/" : "");
  for (char *part = strtok(buf, "/"); part; part = strtok(NULL, "/")) {
    size_t len = strlen(out);
    const char *sep = len && out[len - 1] != '/' ? "/" : "";
    snprintf(out + len, PATH_SIZE - len, "%s%s", sep, part);
    if (stat(out, &st) == 0) continue;
    out[len] = 0;
    DIR *dir = opendir(len ? out : ".");
    struct dirent *entry = NULL;
    while (dir && (entry = readdir(dir)) && strcasecmp(entry->d_name, part) != 0) {}
    snprintf(out + len, PATH_SIZE - len, "%s%s", sep, entry ? entry->d_name : part);
    if (dir) closedir(dir);
  }
}

static FILE *open_file(const char *path, const char *mode)
{
  char local[PATH_SIZE];
  local_path(path, local);
  return fopen(local, mode);
}

/* The fixed palette: 0 to 7 black, red, green, yellow, blue, magenta, cyan and white; from 8 on,
 * three bits of red, three of green and two of blue. */
static void colour(int c, char *out)
{
  if (c < 8)
    sprintf(out, "#%02x%02x%02x", (c & 1) * 255, (c >> 1 & 1) * 255, (c >> 2 & 1) * 255);
  else
    sprintf(out, "#%02x%02x%02x", (c >> 5 & 7) * 255 / 7, (c >> 2 & 7) * 255 / 7, (c & 3) * 255 / 3);
}

static char *read_all(const char *path)
{
  FILE *f = open_file(path, "rb");
  if (!f) return NULL;
  fseek(f, 0, SEEK_END);
  long size = ftell(f);
  rewind(f);
  char *text = malloc(size + 1);
  text[fread(text, 1, size, f)] = 0;
  fclose(f);
  return text;
}

static int write_all(const char *path, const char *text)
{
  FILE *f = open_file(path, "wb");
  if (!f) return 0;
  fputs(text, f);
  return fclose(f) == 0;
}

static void write_escaped(FILE *f, const char *s)
{
  for (; *s; s++) {
    if (*s == '<') fputs("&lt;", f);
    else if (*s == '>') fputs("&gt;", f);
    else if (*s == '&') fputs("&amp;", f);
    else fputc(*s, f);
  }
}

int InitVCADD(int iWorld, const char *sVCPath, int iVer)
{
  char local[PATH_SIZE];
  struct stat st;
  local_path(sVCPath, local);
  if (stat(local, &st) != 0 || !S_ISDIR(st.st_mode)) return 501;
  initialised = 1;
  return 1;
}

int CreateSVG_XML(const char *sFileOpenPath, const char *sFileSavePath, double dLineWeight, double dSizeX,
                  double dSizeY, int bExplode, int iWorld)
{
  if (!initialised) return 501;
  FILE *in = open_file(sFileOpenPath, "r");
  if (!in) return 600;
  Item *items = NULL;
  int count = 0, bkgnd = 0, c, n;
  char line[2048];
  double minx = 0, miny = 0, maxx = 0, maxy = 0;
  while (fgets(line, sizeof line, in)) {
    Item it = {0};
    if (sscanf(line, "BKGND %d", &c) == 1 && c >= 0 && c < 256) {
      bkgnd = c;
      continue;
    }
    if (sscanf(line, "LINE %lf %lf %lf %lf %d", &it.x1, &it.y1, &it.x2, &it.y2, &it.c) == 5) {
    } else if (sscanf(line, "TEXT %lf %lf %lf %d %n", &it.x1, &it.y1, &it.h, &it.c, &n) == 4) {
      it.text = 1;
      snprintf(it.words, sizeof it.words, "%s", line + n);
      it.words[strcspn(it.words, "\r\n")] = 0;
      it.x2 = it.x1 + 0.6 * it.h * strlen(it.words);
      it.y2 = it.y1 + it.h;
    } else {
      continue;
    }
    if (it.c < 0 || it.c > 255) continue;
    if (!count) {
      minx = maxx = it.x1;
      miny = maxy = it.y1;
    }
    double xs[2] = {it.x1, it.x2}, ys[2] = {it.y1, it.y2};
    for (int i = 0; i < 2; i++) {
      if (xs[i] < minx) minx = xs[i];
      if (xs[i] > maxx) maxx = xs[i];
      if (ys[i] < miny) miny = ys[i];
      if (ys[i] > maxy) maxy = ys[i];
    }
    items = realloc(items, (count + 1) * sizeof(Item));
    items[count++] = it;
  }
  fclose(in);
  FILE *out = count ? open_file(sFileSavePath, "w") : NULL;
  if (!out) {
    free(items);
    return 600;
  }
  double w = maxx > minx ? maxx - minx : 1, h = maxy > miny ? maxy - miny : 1;
  double s = dSizeX / w < dSizeY / h ? dSizeX / w : dSizeY / h;
  char rgb[8];
  colour(bkgnd, rgb);
  fprintf(out, "<html>\n<body>\n<svg xmlns=\"http://www.w3.org/2000/svg\" width=\"%.2f\" height=\"%.2f\">\n", w * s, h * s);
  fprintf(out, "<rect id=\"bg\" width=\"100%%\" height=\"100%%\" fill=\"%s\" data-c=\"%d\"/>\n", rgb, bkgnd);
  for (int i = 0; i < count; i++) {
    Item *it = &items[i];
    double x1 = (it->x1 - minx) * s, y1 = (maxy - it->y1) * s;
    colour(it->c, rgb);
    if (!it->text) {
      fprintf(out, "<line x1=\"%.2f\" y1=\"%.2f\" x2=\"%.2f\" y2=\"%.2f\" stroke=\"%s\" stroke-width=\"%g\" data-c=\"%d\"/>\n",
              x1, y1, (it->x2 - minx) * s, (maxy - it->y2) * s, rgb, dLineWeight, it->c);
      continue;
    }
    if (bExplode)
      fprintf(out, "<text x=\"%.2f\" y=\"%.2f\" font-size=\"%.2f\" font-family=\"monospace\" fill=\"none\" stroke=\"%s\" stroke-width=\"%g\" data-c=\"%d\">",
              x1, y1, it->h * s, rgb, dLineWeight, it->c);
    else
      fprintf(out, "<text x=\"%.2f\" y=\"%.2f\" font-size=\"%.2f\" font-family=\"Arial\" fill=\"%s\" data-c=\"%d\">",
              x1, y1, it->h * s, rgb, it->c);
    write_escaped(out, it->words);
    fputs("</text>\n", out);
  }
  fputs("</svg>\n</body>\n</html>\n", out);
  free(items);
  return fclose(out) == 0 ? bkgnd : 600;
}

/* Rewrites the page's colours in place: the background white, and with bBlack every item black but
 * those whose index is sException. */
static int recolour(const char *sFileSavePath, int bBlack, const char *sException)
{
  char *text = read_all(sFileSavePath), *end;
  if (!text) return 0;
  long spared = strtol(sException, &end, 10);
  int spare = *sException && !*end;
  for (char *line = text, *next, *data, *hash; line; line = next ? next + 1 : NULL) {
    if ((next = strchr(line, '\n'))) *next = 0;
    int bg = strstr(line, "id=\"bg\"") != NULL;
    if ((data = strstr(line, "data-c=\"")) && (bg || bBlack) && !(spare && !bg && atol(data + 8) == spared))
      for (hash = line; (hash = strstr(hash, "\"#")); hash += 8)
        memcpy(hash + 1, bg ? "#ffffff" : "#000000", 7);
    if (next) *next = '\n';
  }
  int ok = write_all(sFileSavePath, text);
  free(text);
  return ok;
}

int SetBgColorToWhite(const char *sFileSavePath)
{
  return recolour(sFileSavePath, 0, "");
}

int SetAllColorsToBlack(const char *sFileSavePath, const char *sBlackException)
{
  return recolour(sFileSavePath, 1, sBlackException);
}

static int svg_size(const char *sFileSavePath, const char *name)
{
  char *text = read_all(sFileSavePath);
  if (!text) return 0;
  char *svg = strstr(text, "<svg"), *value = svg ? strstr(svg, name) : NULL;
  int size = value && value < strchr(svg, '>') ? (int)(atof(value + strlen(name)) + 0.5) : 0;
  free(text);
  return size;
}

int GetSVGSizeX(const char *sFileSavePath)
{
  return svg_size(sFileSavePath, " width=\"");
}

int GetSVGSizeY(const char *sFileSavePath)
{
  return svg_size(sFileSavePath, " height=\"");
}
